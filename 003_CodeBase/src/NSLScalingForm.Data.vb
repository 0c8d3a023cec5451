' Shows and edits a fluid's scaling data in a four-column grid (flow value, pressure or head
' value, flow regime text), along with pipe material, size, type and inner diameter combo boxes.
' ShowData copies the fluid's stored points and units into the grid and restores the pipe
' selections. SetupFormBeforeLoad prepares the lists and default options. The menu handlers paste,
' import, copy or clear the data rows, which sit below the parameter and units header rows. Pasted
' and imported rows must hold numbers in the first two data columns and Laminar or Turbulent in
' the last, and a failure clears the grid. After data changes, the turbulent check box is switched
' off and on again so its change handling runs once more.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class NSLScalingForm
	Inherits System.Windows.Forms.Form
	
	Private Enum ActionEnum
		ActionPaste = 1
		ActionClearTable = 2
		ActionClearAll = 3
		ActionImport = 4
		ActionCopy = 5
	End Enum
	
	''' <summary>
	''' Column indices into GRD_Data: 0 is the fixed column, so flow is 1, pressure or head is 2 and
	''' regime is 3. colFlowRegime + 1 gives the column count of 4 set in ShowData.
	''' </summary>
	Friend Enum DataColumns
		colFixed
		colFlow
		colPressureHead
		colFlowRegime
	End Enum
	
	''' <summary>
	''' Header row indices. Data points start at rowParameterUnits + 1, which is row 3, so ShowData
	''' writes point n to row n + 2, and the paste, import and copy code treats row 3 as the first
	''' data row.
	''' </summary>
	Friend Enum DataRows
		rowFixed
		rowParameter
		rowParameterUnits
	End Enum
	
    ''' <summary>
    ''' Copies the fluid's scaling points into the grid, maps the stored unit names to parameter
    ''' labels, and restores the pipe material, size, type and diameter choices. If a stored pipe
    ''' entry cannot be found in the lists, the user is warned and the material falls back to user
    ''' specified.
    ''' </summary>
    Friend Sub ShowData(ByRef CurrentFluidObj As CFluid, ByRef TempLocalSystemPropertiesForm As SystemPropertiesForm_Fathom)
        Dim MSG As New System.Text.StringBuilder
        Dim StatusFound As Boolean
        Dim Counterx As Integer
        Dim Countery As Integer
        Dim HeaderText As Integer
        Dim NSLScaleDataIsValid As Boolean
        Dim IDIsAcceptable As Boolean
        Dim SetPipeType As Boolean
        Dim OldCursor As Windows.Forms.Cursor

        ' Kept in a form-level field for use beyond this method.
        LocalSystemPropertiesForm = TempLocalSystemPropertiesForm
        With CurrentFluidObj
            GRD_Data.Cols = DataColumns.colFlowRegime + 1
            For Counterx = 1 To .NSLScaleData.NumDataPoints
                ' Point 1 lands on row 3, the first row under the units header.
                HeaderText = Counterx + 2
                GRD_Data.TextMatrix(HeaderText, DataColumns.colFlow) = CStr(.NSLScaleData.XValue(Counterx))
                GRD_Data.TextMatrix(HeaderText, DataColumns.colPressureHead) = CStr(.NSLScaleData.YValue(Counterx, 1))
                ' The second Y series holds the regime as a number: 0 shows Laminar and 1 shows
                ' Turbulent. Any other value leaves the cell as it was.
                If CInt(.NSLScaleData.YValue(Counterx, 2)) = 0 Then
                    GRD_Data.TextMatrix(HeaderText, DataColumns.colFlowRegime) = "Laminar"
                ElseIf CInt(.NSLScaleData.YValue(Counterx, 2)) = 1 Then
                    GRD_Data.TextMatrix(HeaderText, DataColumns.colFlowRegime) = "Turbulent"
                End If
            Next Counterx

            ' The flow label comes from the unit family of the stored X units. An unrecognized
            ' family falls back to volumetric flow and also rewrites the fluid's X units to the
            ' preferred volumetric unit, so the label and units shown agree.
            Select Case GetUnitFamilyIndexFromUnitName(.NSLScaleData.XUnits)
                Case UNIT_TYPE_FLOW_RATE_VOL
                    Counterx = ParameterEnum.VolumetricFlowrate
                Case UNIT_TYPE_FLOW_RATE_MASS
                    Counterx = ParameterEnum.MassFlowRate
                Case UNIT_TYPE_TIME_INVERSE
                    Counterx = ParameterEnum.ReducedVelocity
                Case UNIT_TYPE_VELOCITY
                    Counterx = ParameterEnum.FlowVelocity
                Case Else
                    Counterx = ParameterEnum.VolumetricFlowrate
                    .NSLScaleData.XUnits = COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_FLOW_RATE_VOL)
            End Select
            GRD_Data.TextMatrix(DataRows.rowParameter, DataColumns.colFlow) = FlowParameterText(Counterx, 2)

            ' Same mapping for the first Y series: pressure, pressure gradient or head gradient,
            ' with unitless units also treated as head gradient. Anything else becomes absolute
            ' pressure, and the preferred pressure unit is written back into the fluid.
            Select Case GetUnitFamilyIndexFromUnitName(.NSLScaleData.YUnits(1))
                Case UNIT_TYPE_PRESSURE
                    Countery = ParameterEnum.Pressure_Absolute
                Case UNIT_TYPE_DP_DL
                    Countery = ParameterEnum.Pressure_Gradient
                Case UNIT_TYPE_HEAD_GRADIENT, UNIT_UNITLESS
                    Countery = ParameterEnum.Head_Gradient
                Case Else
                    Countery = ParameterEnum.Pressure_Absolute
                    .NSLScaleData.YUnits(1) = COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE)
            End Select
            GRD_Data.TextMatrix(DataRows.rowParameter, DataColumns.colPressureHead) = PressureParameterText(Countery, 2, 2, False)
            GRD_Data.TextMatrix(DataRows.rowParameterUnits, DataColumns.colFlow) = .NSLScaleData.XUnits
            GRD_Data.TextMatrix(DataRows.rowParameterUnits, DataColumns.colPressureHead) = .NSLScaleData.YUnits(1)

            ' All three flags start True, so a lookup that is skipped counts as success; only a
            ' failed combo selection turns one False.
            NSLScaleDataIsValid = True
            IDIsAcceptable = True
            SetPipeType = True
            ' An empty stored material selects the (User Specified) entry. A stored material that
            ' cannot be selected falls back to that entry too and marks the data invalid.
            If EmptyString(.NSLScaleMaterial) Then
                StatusFound = Change_ComboBox_ListIndex(CMB_Material, "(User Specified)", False, False, False)
            Else
                NSLScaleDataIsValid = Change_ComboBox_ListIndex(CMB_Material, .NSLScaleMaterial, False, False, False)
                If Not NSLScaleDataIsValid Then
                    StatusFound = Change_ComboBox_ListIndex(CMB_Material, "(User Specified)", False, False, False)
                End If
            End If
            ' Size and type are looked up only for a stored material that was found and is not
            ' user specified. Otherwise both flags stay True.
            If Not EmptyString(.NSLScaleMaterial) And NSLScaleDataIsValid And (.NSLScaleMaterial <> "(User Specified)") Then
                IDIsAcceptable = Change_ComboBox_ListIndex(CMB_Size, .NSLScaleSize, False, False, False)
                SetPipeType = Change_ComboBox_ListIndex(CMB_Type, .NSLScaleMaterialType, False, True, True)
            End If

            ' The ElseIf chain reports a single failure, checked in the order material, size,
            ' type. For example, a found material with a missing size yields only the size
            ' message.
            If Not NSLScaleDataIsValid Then
                MSG.Append("Pipe material '").Append(.NSLScaleMaterial).Append("' not found in pipe material database.")
            ElseIf Not IDIsAcceptable Then
                MSG.Append("Pipe size '").Append(.NSLScaleSize).Append("' for material '").Append(.NSLScaleMaterial).Append("' not found in pipe material database.")
            ElseIf Not SetPipeType Then
                MSG.Append("Pipe type/schedule '").Append(.NSLScaleMaterialType).Append("' for material size '").Append(.NSLScaleMaterial).Append(" ").Append(.NSLScaleSize).Append("' not found in pipe material database.")
            End If

            ' A non-empty message means a lookup failed. The material is forced back to (User
            ' Specified), and the warning is shown with the default cursor; the earlier cursor is
            ' restored afterwards.
            If Not String.IsNullOrEmpty(MSG.ToString) Then
                StatusFound = Change_ComboBox_ListIndex(CMB_Material, "(User Specified)", False, False, False)
                MSG.AppendLine(" Pipe material set to 'Unspecified'.")
                MSG.AppendLine()
                MSG.Append("The cause is that the original pipe material database is no longer connected. To reestablish the pipe material connection to the database, cancel the Pipe Properties window and connnect to the original database in Database Manager.")
                OldCursor = Windows.Forms.Cursor.Current
                Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                COMMON.ShowMessage(MSG, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
                Windows.Forms.Cursor.Current = OldCursor
            End If

            StatusFound = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, .NSLScaleIDUnits, False, False, False)
            ' With a pipe type selected, only the diameter units are selected. Without one, the
            ' stored diameter value and its units are written into the controls here.
            If Not CMB_Type.SelectedItem Is Nothing Then
                StatusFound = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, .NSLScaleIDUnits, False, False, False)
            Else
                ' An unrecognized stored unit name skips this block, leaving the diameter text as
                ' it was until the check below.
                If UnitsExist(.NSLScaleIDUnits) Then
                    'If the material type isn't chosen, do a "soft set"
                    StatusFound = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, .NSLScaleIDUnits, False, False, False)

                    If Not StatusFound Then
                        'Add in units if they chose soft set units, but they aren't in the list for some reason
                        'This means they are user specified units that get lost when pipe database material is specified.
                        CMB_InnerDiameterUnits.AFTListAdd(.NSLScaleIDUnits, -1)
                        ' Selecting again after the add lets StatusFound reflect the newly added
                        ' entry.
                        StatusFound = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, .NSLScaleIDUnits, False, False, False)
                    End If

                    TXT_InnerDiameter.Text = CStr(.NSLScaleID)
                End If
                ' If no diameter unit ended up selected, the diameter text is blanked and the unit
                ' list reloaded, so a value is not left showing without units.
                If CMB_InnerDiameterUnits.SelectedItem Is Nothing Then
                    TXT_InnerDiameter.Text = ""
                    Load_Diameter_Units(CMB_InnerDiameterUnits)
                End If
            End If
        End With
        ' Headers and sizing are applied after the grid is filled. The two numeric columns are
        ' then set to width 120, replacing whatever width the generic sizing gave them.
        SetConstantGridHeaders()
        SizeGridGeneric(GRD_Data, 10, 0, False, False)
        GRD_Data.ColWidth(DataColumns.colFlow) = 120
        GRD_Data.ColWidth(DataColumns.colPressureHead) = 120
    End Sub

    ''' <summary>
    ''' Resets form flags, fills both material lists and sets default options before the form is
    ''' shown. LoadFlag stays True for the whole setup and is cleared only at the end.
    ''' </summary>
    Friend Sub SetupFormBeforeLoad()
        Dim StatusFound As Boolean
        ' In EXE_Mode, a failing statement is skipped and setup continues with the next one.
        If EXE_Mode Then On Error Resume Next
        GraphHasBeenCustomizedHere = False
        Cancelled = False
        LoadFlag = True
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        SetGridMaxRows(GRD_Data, 3)
        TAB_Data.SelectedTab = TAB_RawData
        LoadPipeMaterialsIntoList(CMB_Material, True, True, False)
        LoadPipeMaterialsIntoList(CMB_GraphPipeMaterial, True, True, False)
        StatusFound = Change_ComboBox_ListIndex(CMB_Material, "(User Specified)", False, False, False)
        StatusFound = Change_ComboBox_ListIndex(CMB_GraphPipeMaterial, "(User Specified)", False, False, False)
        ' Last-used material data is applied only when the material is still user specified and no
        ' diameter has been entered.
        If CMB_Material.Text = "(User Specified)" And String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
            SetLastMaterialData(CMB_Material, CMB_Size, CMB_Type)
        End If
        ArrangeForm()
        ClearOptions(FRM_GraphParameters)
        OPT_GraphParameter_Jm.Checked = True
        CHK_Turbulent.Checked = True
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Pastes tab-separated clipboard text into the data rows. The target columns are chosen from
    ''' the first clipboard line, then every data row is validated and the grid is cleared on any
    ''' error.
    ''' </summary>
    Private Sub mPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mPaste.Click
        Dim Cntr As Integer
        Dim Row_Renamed As Integer
        Dim NumCols As Long
        Dim ClipText As String
        Dim TabPos As Long
        Dim ClipboardRowText As String
        Dim ErrorString As String
        Dim ColumnStart As Long
        Dim ColumnEnd As Long

        Err.Clear()
        On Error GoTo Paste_Error

        With GRD_Data

            ClipText = My.Computer.Clipboard.GetText()

            ' Only the text before the first CRLF is used to count columns. With no line break,
            ' the whole text counts as one row.
            TabPos = ClipText.IndexOf(vbCrLf)
            If TabPos = -1 Then
                TabPos = ClipText.Length
            End If
            ClipboardRowText = ClipText.Substring(0, CInt(TabPos))

            ' Column count is tabs + 1 on the first line. With 4 grid columns, 3 or more pasted
            ' columns fill columns 1 to 3. Two columns with the cursor in column 2 fit as columns
            ' 2 to 3. Two columns with the cursor in column 3 would run past the end, so they
            ' start at column 1 instead.
            NumCols = CountCharacterOccurence(ClipboardRowText, vbTab) + 1

            If NumCols >= .Cols - 1 Then
                ColumnStart = 1
                ColumnEnd = .Cols - 1
            ElseIf NumCols > 0 And .Col + NumCols - 1 <= .Cols - 1 Then
                ColumnStart = .Col
                ColumnEnd = .Col + NumCols - 1
            ElseIf NumCols > 0 Then
                ColumnStart = 1
                ColumnEnd = NumCols
            Else
                If .Col = 0 Then .Col = 1
                ColumnStart = .Col
            End If

            ' The target range never extends past the regime column.
            If ColumnEnd > DataColumns.colFlowRegime Then
                ColumnEnd = DataColumns.colFlowRegime
            End If

            ' A selection that starts in a header row is moved down to the first data row. The
            ' range runs to the last grid row, and assigning .Clip spreads the clipboard text over
            ' that selection.
            If .Row < DataRows.rowParameterUnits + 1 Then .Row = DataRows.rowParameterUnits + 1
            .Select(.Row, CInt(ColumnStart), .Rows - 1, CInt(ColumnEnd))
            .Clip = My.Computer.Clipboard.GetText()

            ' Every data row is checked, not only the pasted ones. Flow and pressure cells must be
            ' numeric or empty. The regime cell must read laminar or turbulent in any letter case
            ' and is then rewritten in standard form; an empty regime cell fails as well.
            For Row_Renamed = DataRows.rowParameterUnits + 1 To .Rows - 1
                For Cntr = DataColumns.colFlow To DataColumns.colFlowRegime
                    If Cntr <> DataColumns.colFlowRegime Then
                        If Not IsNumeric(.TextMatrix(Row_Renamed, Cntr)) And .TextMatrix(Row_Renamed, Cntr) <> "" Then
                            ' Err.Number carries local codes to the handler below: -1 for
                            ' non-numeric values and -2 for a bad regime.
                            Err.Number = -1
                            GoTo Paste_Error
                        End If
                    Else
                        If (ToUpperAFT(.TextMatrix(Row_Renamed, Cntr))) = "LAMINAR" Then
                            .TextMatrix(Row_Renamed, Cntr) = "Laminar"
                        ElseIf (ToUpperAFT(.TextMatrix(Row_Renamed, Cntr))) = "TURBULENT" Then
                            .TextMatrix(Row_Renamed, Cntr) = "Turbulent"
                        Else
                            Err.Number = -2
                            GoTo Paste_Error
                        End If
                    End If
                Next Cntr
            Next Row_Renamed

            ' Turning the box off and back on makes its change handling run again while leaving it
            ' checked. This is skipped when the box is unchecked.
            If CHK_Turbulent.Checked Then
                CHK_Turbulent.Checked = False
                CHK_Turbulent.Checked = True
            End If

            .Select(DataRows.rowParameterUnits + 1, DataColumns.colFlowRegime)
        End With
        Exit Sub

' Any failure, including clipboard or grid exceptions that reach this handler, shows a message. It
' then empties the curve series and the grid, so no partially pasted data is kept.
Paste_Error:
        Select Case Err.Number
            Case -1
                ErrorString = "Copied data contains non-numeric data in the flow and/or pressure data." & vbNewLine _
                            & "Please correct the data being copied and try again."
            Case -2
                ErrorString = "Copied Flow Regime data has not been property specified." & vbNewLine _
                            & "Please check that the data in the imported file is correct." & vbNewLine _
                            & "Flow Regime should be specified as either 'Laminar' or 'Turbulent'"
            Case Else
                ErrorString = Err.Description
        End Select

        ShowMessage(ErrorString, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
        GRA_Curve.Series.Clear()
        ClearGrid()

        GRD_Data.Select(DataRows.rowParameterUnits + 1, DataColumns.colFlowRegime)
    End Sub

    ''' <summary>
    ''' Clears the grid only after a Yes answer; No is the default button. The earlier cursor is
    ''' restored at the end either way.
    ''' </summary>
    Private Sub mClearRawData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mClearRawData.Click
        Dim Response As System.Windows.Forms.DialogResult
        Dim OldCursor As Windows.Forms.Cursor

        If EXE_Mode Then On Error Resume Next
        OldCursor = Windows.Forms.Cursor.Current
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        mEditGrid.Hide()
        Response = ShowMessage("Clear raw data?", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button2, Nothing)
        If Response = System.Windows.Forms.DialogResult.Yes Then

            ClearGrid()

        End If
        Windows.Forms.Cursor.Current = OldCursor
    End Sub


    ''' <summary>
    ''' Asks for confirmation with No as the default and calls ClearGrid on Yes. The earlier cursor
    ''' is restored before the grid is cleared.
    ''' </summary>
    Private Sub mClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mClear.Click

        Dim Response As System.Windows.Forms.DialogResult
        Dim OldCursor As Windows.Forms.Cursor

        If EXE_Mode Then On Error Resume Next
        OldCursor = Windows.Forms.Cursor.Current
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        mEditGrid.Hide()
        Response = ShowMessage("Clear all raw data and curve fit data?", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button2, Nothing)
        Windows.Forms.Cursor.Current = OldCursor
        If Response = System.Windows.Forms.DialogResult.Yes Then
            ClearGrid()
        End If
    End Sub
	
	''' <summary>
	''' Lets the user pick a file and set its separator and header-line options, then loads it into
	''' the grid through ImportNSLDataFromFile. Afterwards, non-numeric text is stripped from the
	''' numeric columns.
	''' </summary>
	Private Sub mImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mImport.Click
        Dim Response As System.Windows.Forms.DialogResult
        Dim Msg As System.Text.StringBuilder
        Dim IgnoreLine As Boolean
        Dim Separator As Integer
        Dim ImportFile As String
        Dim ErrorFlag_Renamed As Integer
        Dim DataFormat As String
        Dim ReturnVal As Integer
        Dim ImportDataFormat As DataFormatForm
        Dim MyCounterx As Integer
        Dim MyCountery As Integer

        ' Errors from the open dialog are not raised. They are read through Err.Number just below.
        On Error Resume Next

        mEditGrid.Hide()
        Response = DisplayOpenFileDialog("Import File", "All (*.*)|*.*|Text (*.txt)|*.txt|Data (*.dat)|*.dat|CSV (*.csv)|*.csv", "*.*", "*.*", Me, Nothing)
        If Response = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        If Err.Number <> 0 Then
            Msg = New System.Text.StringBuilder
            Msg.AppendLine("The following error occurred while opening file:")
            Msg.AppendLine()
            Msg.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
            ShowMessage(Msg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        If EXE_Mode Then On Error Resume Next
        ' The grid is cleared before the format dialog is shown, so cancelling that dialog still
        ' leaves it empty.
        ClearGrid()

        ImportFile = FORMMDI.CMDialogOpen.FileName
        ReturnVal = 0
        DataFormat = "Shear Rate, Shear Stress"
        ImportDataFormat = New DataFormatForm()
        ImportDataFormat.ShowPumpFormat(ImportFile, DataFormat)

        Response = ImportDataFormat.ShowDialog()

        If Response = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

        Separator = ImportDataFormat.Separator
        IgnoreLine = ImportDataFormat.IgnoreFirstLine

        ' A flag of -1 tells the importer to show its own error message. The importer sets it to 0
        ' on success and leaves it at -1 on failure.
        ErrorFlag_Renamed = -1
        ImportNSLDataFromFile(GRD_Data, ImportFile, Separator, IgnoreLine, ErrorFlag_Renamed)

        ' After a failure or with an empty name, the open dialog's remembered file name is reset.
        If String.IsNullOrEmpty(ImportFile) Or ErrorFlag_Renamed = -1 Then FORMMDI.CMDialogOpen.FileName = ""

        With GRD_Data
            For MyCountery = DataRows.rowParameterUnits + 1 To .Rows - 1
                ' .Cols - 2 is the pressure column when there are four columns, so the regime
                ' column is left alone.
                For MyCounterx = DataColumns.colFlow To .Cols - 2
                    RemoveNonNumericInGrid(GRD_Data, MyCountery, MyCounterx)
                Next MyCounterx
            Next MyCountery
            .Select(DataRows.rowParameterUnits + 1, DataColumns.colFlowRegime)
        End With
    End Sub

    Private Sub mCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mCopy.Click
        CopyGridData(GRD_Data)
    End Sub

    ''' <summary>
    ''' Selects from the parameter header row and flow column to the last cell, so the clipboard
    ''' receives labels, units and all data rows as grid text. The selection then moves back to the
    ''' first data row, and this restore also happens when an exception is reported.
    ''' </summary>
    Private Sub CopyGridData(ByRef Grid1 As C1FlexGridClassic)
        Try
            With Grid1
                .Select(DataRows.rowParameter, DataColumns.colFlow, .Rows - 1, .Cols - 1)
                My.Computer.Clipboard.Clear()
                My.Computer.Clipboard.SetText(.Clip)
                .Select(DataRows.rowParameterUnits + 1, DataColumns.colFlowRegime)
            End With
        Catch ex As Exception
            ShowMessage(ex, Nothing, "")
            Grid1.Select(DataRows.rowParameterUnits + 1, DataColumns.colFlowRegime)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the file line by line into consecutive grid rows from row 3. Each line yields two
    ''' numbers and one regime word, split by the given separator. Reading stops at end of file or
    ''' at the row limit.
    ''' </summary>
    Private Sub ImportNSLDataFromFile(ByRef GRD_Data As C1FlexGridClassic, ByVal ImportFileName As String, ByVal SeparatorType As sepTypeEnum, ByVal IgnoreFirstLine As Boolean, ByRef ErrorFlag As Integer)
        Dim DataRowIndex As Integer
        Dim ColCntr As Integer
        Dim FileRowIndex As Integer
        Dim ValueError As Integer
        Dim OriginalFlowRegimeText As String
        Dim ImportFile As Integer
        Dim ImportLine As String
        Dim Value1 As Single
        Dim SP As Integer
        Dim Msg As System.Text.StringBuilder

        ' Row limit is MaxDataPointsInTables + 1, and the loop stops once .Row reaches it. For
        ' example, with a limit of 50 the last row written is 51, which gives 49 points because
        ' data starts at row 3.
        DataRowIndex = COMPDATA.GeneralPref.MaxDataPointsInTables + DataRows.rowParameter

        ' The handle from FreeFile is closed on both exits below.
        ImportFile = FreeFile()
        FileOpen(ImportFile, ImportFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        ' When the file has a header, its first line is read and discarded.
        If IgnoreFirstLine Then
            ImportLine = LineInput(ImportFile)
        End If

        With GRD_Data
            .Row = DataRows.rowParameter + 1

            FileRowIndex = 1
            Do While Not (EOF(ImportFile) Or (.Row >= DataRowIndex))
                .Row = .Row + 1
                ImportLine = LineInput(ImportFile)
                ' SP is the read position within the line. It is reset to 0 for each line and
                ' passed to each parsing helper in turn.
                SP = 0
                For ColCntr = DataColumns.colFlow To DataColumns.colFlowRegime
                    Select Case ColCntr
                        Case DataColumns.colFlow, DataColumns.colPressureHead
                            GetSingleData(ImportLine, SP, SeparatorType, Value1, ValueError)
                            ' A number that cannot be parsed leaves an empty cell and does not
                            ' stop the import.
                            If ValueError = 0 Then
                                .TextMatrix(GRD_Data.Row, ColCntr) = CStr(Value1)
                            Else
                                .TextMatrix(GRD_Data.Row, ColCntr) = ""
                            End If

                        Case DataColumns.colFlowRegime
                            GetStringData(ImportLine, SP, SeparatorType, OriginalFlowRegimeText, ValueError, True)
                            ' An unrecognized regime word aborts the whole import: the grid is
                            ' cleared and the error path reports code -2. This check runs before
                            ' ValueError is consulted.
                            If (ToUpperAFT(OriginalFlowRegimeText)) = "LAMINAR" Then
                                OriginalFlowRegimeText = "Laminar"
                            ElseIf (ToUpperAFT(OriginalFlowRegimeText)) = "TURBULENT" Then
                                OriginalFlowRegimeText = "Turbulent"
                            Else
                                Err.Number = -2
                                ClearGrid()
                                GoTo Error_Renamed
                            End If

                            If ValueError = 0 Then
                                .TextMatrix(GRD_Data.Row, ColCntr) = OriginalFlowRegimeText
                            Else
                                .TextMatrix(GRD_Data.Row, ColCntr) = ""
                            End If
                    End Select
                Next ColCntr
            Loop

            ' Rows after the last one read are emptied in the flow and pressure columns, so older
            ' values do not stay below the imported data.
            .Clear(ClearFlags.Content, .Row + 1, DataColumns.colFlow, .Rows - 1, .Cols - 2)
            SetLaminarRows(.Row + 1)
            If CHK_Turbulent.Checked Then
                CHK_Turbulent.Checked = False
                CHK_Turbulent.Checked = True
            End If
            .Select(DataRows.rowParameterUnits + 1, DataColumns.colFlowRegime)
        End With

        FileClose(ImportFile)
        ErrorFlag = 0
        Exit Sub

' A message is shown only when the caller passed -1. Codes 53, 75 and 76 jump straight to the
' display. Every path through here ends with the flag at -1 and the file closed.
Error_Renamed:
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        If ErrorFlag = -1 Then
            Msg = New System.Text.StringBuilder
            Select Case Err.Number
                Case -2
                    Msg.AppendLine("Flow Regime data has not been property specified.")
                    Msg.AppendLine("Please check that the data in the imported file is correct.")
                    Msg.AppendLine("Flow Regime should be specified as either 'Laminar' or 'Turbulent'")
                Case -1
                    Msg.Append("Maximum number of values in import file is ").Append(ToSTR(COMPDATA.GeneralPref.MaxDataPointsInTables)).Append(". The first " & ToSTR(COMPDATA.GeneralPref.MaxDataPointsInTables)).AppendLine(" were entered into the table, and the rest were ignored.")
                Case 53, 75 To 76
                    Msg.Append("Could not find specified import file: ").Append(ImportFileName).AppendLine(". Import was not completed.")
                    GoTo Message
                Case 64
                    Msg.Append("Import file name: ").Append(ImportFileName).AppendLine(" was unacceptable. Please specify another file name.")

                Case 71 'Disk Error
                    Msg.Append("Error reading file ").Append(ImportFileName).AppendLine(" from disk. If reading from a diskette, check that disk is in the correct drive.")
                Case Else
                    Msg.AppendLine("The following error occurred during the file import process: ")
                    Msg.AppendLine()
                    Msg.Append(" "c, 6).AppendLine(ErrorToString(Err.Number))
                    Msg.AppendLine()
                    Msg.AppendLine("Check that the proper file characteristics were specified.")
            End Select
Message:
            ShowMessage(Msg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
        End If
        ErrorFlag = -1
        FileClose(ImportFile)

    End Sub


    '''<summary>
    '''Form load
    '''</summary>
    Private Sub NSLScalingForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetFonts(Me)

    End Sub

    ''' <summary>
    ''' The previous unit name is kept in the combo's Tag and updated at the end. Each change
    ''' therefore converts the typed graph diameter from the last unit to the new one through feet:
    ''' value × Convert_To_Feet(old) × Convert_From_Feet(new). The curve is cleared on every change.
    ''' For an unrecognized unit the method exits early, and Tag keeps the old unit.
    ''' </summary>
    Private Sub CMB_GraphIDUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_GraphIDUnits.SelectedIndexChanged

        Dim FromUnits As String
        Dim IDVal As Single
        Dim ToUnits As String
        Dim IDConvert As Single

        If EXE_Mode Then
            On Error Resume Next
        End If
        GRA_Curve.Series.Clear()
        If Not UnitsExist(CMB_GraphIDUnits.Text) Then Exit Sub


        With CMB_GraphIDUnits
            If Not String.IsNullOrEmpty(TXT_GraphID.Text) Then
                If IsMSTSelected(CMB_GraphIDUnits) Then
                    ToUnits = .Text
                    FromUnits = CStr(.Tag)
                    IDVal = CSingle(TXT_GraphID.Text, False, False)
                    ' With either unit name empty, no conversion is possible and the diameter text
                    ' is blanked.
                    If Not String.IsNullOrEmpty(FromUnits) And Not String.IsNullOrEmpty(ToUnits) Then
                        IDConvert = IDVal * Convert_To_Feet(FromUnits) * Convert_From_Feet(ToUnits)
                        TXT_GraphID.Text = CStr(IDConvert)
                    Else
                        TXT_GraphID.Text = ""
                    End If
                End If
            End If
            .Tag = .Text
        End With
    End Sub

    Private Sub mChangeMaxDataPoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mChangeMaxDataPoints.Click
        ChangeMaxAllowedDataPoints(Me.GRD_Data, Me)
    End Sub


End Class
