Option Strict Off
Option Explicit On

''' <summary>
''' Helpers of the viewer's main window: file names, project and input state, range settings and the
''' output grid. They work on MainForm as CPViewWork does.
''' </summary>
Friend Module CPViewMod

#Region "Start and files"

    ''' <summary>
    ''' Sets the INI, help and project file names. A user without an INI file yet gets a copy of the
    ''' one installed beside the program.
    ''' </summary>
    Friend Sub SetInitialFileNames()
        If EXE_Mode Then On Error Resume Next

        INI_FileName = PathObj(1).FileNameAndPath
        If Not FileExists(INI_FileName) Then
            Dim installedINI As String = BuildFilePath(PathObj(1).FileName, APP_DIR, 0)
            If FileExists(installedINI) Then FileCopy(installedINI, INI_FileName)
        End If

        HelpFile = "CPView" & AppVer & ".chm"
        HelpFilePath = BuildFilePath(HelpFile, APP_DIR, 0)

        ProjectName = "Untitled"
        ProjectPathName = "Untitled"
        OutputFileName = "Untitled"
        OutputFilePathName = ""
        ModelSavedFlag = True
    End Sub

    ''' <summary>
    ''' CheckFailed is set when the INI file that holds the user defaults cannot be found.
    ''' </summary>
    Friend Sub CheckINIFile(ByRef CheckFailed As Boolean)
        CheckFailed = Not FileExists(INI_FileName)
        If CheckFailed Then
            MsgBox("Cannot find the initialization file " & INI_FileName & ". User defaults are not available.",
                   MsgBoxStyle.Exclamation, AFTAppName)
        End If
    End Sub

#End Region

#Region "Project"

    Friend Sub NewProject()
        If EXE_Mode Then On Error Resume Next
        ProjectName = "Untitled"
        ProjectPathName = "Untitled"
        RemoveFluid()
        MainForm.CMB_Property2.BindStart()
        MainForm.CMB_Property2.BindEnd()
        LoadInputStateSelections(1, True)
        LoadInputStateSelections(2, True)
        'A new project takes the preferred units
        MainForm.CMB_Property1Units.Tag = Nothing
        MainForm.CMB_Property2Units.Tag = Nothing
        LoadStateUnits(MainForm.CMB_Property1, MainForm.CMB_Property1Units)
        LoadStateUnits(MainForm.CMB_Property2, MainForm.CMB_Property2Units)
        ClearInputProps(True)
        SetInputControls()
        SetWindowCaption()
        ModelSavedFlag = True
    End Sub

    Friend Sub SetWindowCaption()
        MainForm.Text = AFTAppName & " - [" & ProjectName & "]"
    End Sub

    ''' <summary>
    ''' Offers to save an unsaved project. True means the user cancelled the action.
    ''' </summary>
    Friend Function CancelAction(ByVal ShowMsgBox As Boolean) As Boolean
        If ModelSavedFlag OrElse Not ShowMsgBox Then Return False
        Select Case MsgBox("Save changes to " & ProjectName & "?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, AFTAppName)
            Case MsgBoxResult.Yes
                Dim CancelOp As Boolean = False
                SaveProjectDialog(CancelOp)
                Return CancelOp
            Case MsgBoxResult.No
                Return False
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Clears the output, and the entered values too when ClearValues is set.
    ''' </summary>
    Friend Sub ClearInputProps(ByVal ClearValues As Boolean)
        With MainForm
            .Loading = True
            If ClearValues Then
                For Each Box As TextBox In .ValueBoxes(1).Concat(.ValueBoxes(2))
                    Box.Clear()
                Next
            End If
            .LBL_DemoInfo.Visible = False
            .Loading = False
        End With
        ClearOutput()
    End Sub

#End Region

#Region "Input controls"

    ''' <summary>
    ''' The property types that can be given together with OtherType, as CalculateFluidNonLDB pairs
    ''' them. An LDB fluid takes one property: temperature or H, D, V, S, U.
    ''' </summary>
    Friend Function GetInputPartners(ByVal OtherType As Integer, ByVal LDBFluid As Boolean) As Integer()
        If LDBFluid Then Return {2, 3, 4, 5, 6, 7}
        Select Case OtherType
            Case 1
                Return {2, 3, 4, 5, 6, 7, 8, 9, 10}
            Case 2
                Return {1, 3, 4, 5, 6, 7, 8, 9, 10}
            Case 3, 4, 5, 6, 7
                Return {1, 2, 9, 10}
            Case 8
                Return {1, 2}
            Case 9, 10
                Return {1, 2, 3, 4, 5, 6, 7}
            Case Else
                Return {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
        End Select
    End Function

    ''' <summary>
    ''' Loads the property types of input PropNum (1 or 2) that go with the other input's type. The
    ''' selection is kept when it is still in the list; otherwise the first type is selected.
    ''' </summary>
    Friend Sub LoadInputStateSelections(ByVal PropNum As Integer, ByVal SelectFirst As Boolean)
        With MainForm
            Dim Combo As AFTComboBox = If(PropNum = 1, .CMB_Property1, .CMB_Property2)
            Dim OtherCombo As AFTComboBox = If(PropNum = 1, .CMB_Property2, .CMB_Property1)
            Dim LDB As Boolean = IsLDBFluid()
            Dim OtherType As Integer = 0
            If OtherCombo.SelectedIndex >= 0 And Not (PropNum = 1 And LDB) Then OtherType = OtherCombo.AFTListSelectedValue
            Dim Current As Integer = 0
            If Combo.SelectedIndex >= 0 Then Current = Combo.AFTListSelectedValue

            Dim Partners() As Integer = GetInputPartners(OtherType, LDB)
            .Loading = True
            Combo.BindStart()
            For Each PropType As Integer In Partners
                Combo.AFTListAdd(PropOutputParams(PropType).OutputCtrlName, PropType)
            Next
            Combo.BindEnd()
            If Not SelectFirst And Array.IndexOf(Partners, Current) >= 0 Then
                Combo.AFTListSetSelectedItem(Current)
            Else
                Combo.SelectedIndex = 0
            End If
            .Loading = False
        End With
    End Sub

    ''' <summary>
    ''' Loads the units of the property type chosen in PropCombo, with the preferred unit selected.
    ''' A list reloaded for the same type at the same preferred unit keeps its choice: a project's
    ''' saved units stay when loading its other input reloads them.
    ''' </summary>
    Friend Sub LoadStateUnits(ByVal PropCombo As AFTComboBox, ByVal UnitsCombo As AFTComboBox)
        If EXE_Mode Then On Error Resume Next
        If PropCombo.SelectedIndex < 0 Then
            UnitsCombo.BindStart()
            UnitsCombo.BindEnd()
            UnitsCombo.Enabled = False
            Exit Sub
        End If
        Dim PropType As Integer = PropCombo.AFTListSelectedValue
        Dim Preferred As String = EMPTY_VALUE
        With PropOutputParams(PropType)
            If .UsesUnits And .UnitType >= 0 Then Preferred = ParameterData.PreferredUnits(.UnitType)
        End With
        Dim Current As String = UnitsCombo.AFTListSelectedNameText()
        LoadParamComboBox(UnitsCombo, PropType, Preferred)
        If (PropType & " " & Preferred).Equals(UnitsCombo.Tag) Then UnitsCombo.AFTListSetSelectedItem(Current, False)
        UnitsCombo.Tag = PropType & " " & Preferred
        UnitsCombo.Enabled = UnitsCombo.Items.Count > 0
    End Sub

    ''' <summary>
    ''' Shows the value boxes that MainForm.InputMode needs: value 2 for two points, value 2 and the
    ''' increment of the varied property for a range. Saturated states take no value, and an LDB
    ''' fluid takes no second property.
    ''' </summary>
    Friend Sub SetInputControls()
        With MainForm
            .Loading = True
            .OPT_InputMode(.InputMode).Checked = True
            Dim LDB As Boolean = IsLDBFluid()
            .CMB_Property2.Enabled = Not LDB
            .CMB_Property2Units.Enabled = Not LDB And .CMB_Property2Units.Items.Count > 0
            Dim RangeProperty As Integer = If(LDB, 1, 2)
            For PropNum As Integer = 1 To 2
                Dim HasValue As Boolean = Not (PropNum = 2 And LDB)
                If HasValue Then
                    Dim PropType As Integer = If(PropNum = 1, .Property1Type, .Property2Type)
                    HasValue = PropType <> propertyEnum.propertySaturatedLiquid And PropType <> propertyEnum.propertySaturatedVapor
                End If
                Dim Boxes() As TextBox = .ValueBoxes(PropNum)
                Boxes(0).Enabled = HasValue
                Boxes(1).Visible = HasValue And (.InputMode = inputmodeEnum.inputmodeTwoPoints Or
                                                 (.InputMode = inputmodeEnum.inputmode2ndRange And PropNum = RangeProperty))
                Boxes(2).Visible = HasValue And .InputMode = inputmodeEnum.inputmode2ndRange And PropNum = RangeProperty
            Next
            .Loading = False
        End With
        CheckCalcButtonEnabled()
    End Sub

    ''' <summary>
    ''' Calculate is enabled when a fluid is chosen and every shown value box holds a number.
    ''' </summary>
    Friend Function CheckCalcButtonEnabled() As Boolean
        Dim Enabled As Boolean
        With MainForm
            Enabled = .TVW_ProjectFluids.Nodes.Count > 0 And .CMB_Property1.SelectedIndex >= 0
            If Not IsLDBFluid() Then Enabled = Enabled And .CMB_Property2.SelectedIndex >= 0
            For Each Box As TextBox In .ValueBoxes(1).Concat(.ValueBoxes(2))
                If Box.Visible And Box.Enabled And Not IsNumeric(Box.Text) Then Enabled = False
            Next
            .BTN_Calculate.Enabled = Enabled
            .MNU_Calculate.Enabled = Enabled
        End With
        Return Enabled
    End Function

#End Region

#Region "Range"

    ''' <summary>
    ''' The property that a range varies: property 1 for an LDB fluid, else property 2. -1 outside
    ''' range mode.
    ''' </summary>
    Friend Function GetPropertyTypeForRange() As propertyEnum
        With MainForm
            If .InputMode <> inputmodeEnum.inputmode2ndRange Then Return -1
            If IsLDBFluid() Then Return .Property1Type
            Return .Property2Type
        End With
    End Function

    ''' <summary>
    ''' Start, end and step of the range, in the units entered, and the property varied.
    ''' </summary>
    Friend Sub GetRangeSettings(ByRef RangeProperty As Integer, ByRef CalcStart As Double, ByRef CalcEnd As Double, ByRef StepVal As Double)
        RangeProperty = GetPropertyTypeForRange()
        With MainForm
            If IsLDBFluid() Then
                CalcStart = .Property1Value1
                CalcEnd = .Property1Value2
                StepVal = .Property1Increment
            Else
                CalcStart = .Property2Value1
                CalcEnd = .Property2Value2
                StepVal = .Property2Increment
            End If
        End With
    End Sub

    ''' <summary>
    ''' Points from start to end by step, both ends included: 100 to 200 by 25 gives 5. A step that
    ''' does not reach the end exactly stops at the last point before it.
    ''' </summary>
    Friend Function NumRangeCalcs() As Integer
        Dim RangeProperty As Integer
        Dim CalcStart, CalcEnd, StepVal As Double
        GetRangeSettings(RangeProperty, CalcStart, CalcEnd, StepVal)
        If StepVal = 0 Then Return 1
        Return CInt(Math.Floor((CalcEnd - CalcStart) / StepVal + 0.000001)) + 1
    End Function

    ''' <summary>
    ''' A range needs a step that moves from the start towards the end.
    ''' </summary>
    Friend Function RangeCheck() As Boolean
        Dim RangeProperty As Integer
        Dim CalcStart, CalcEnd, StepVal As Double
        GetRangeSettings(RangeProperty, CalcStart, CalcEnd, StepVal)
        If StepVal = 0 OrElse (CalcEnd - CalcStart) / StepVal < 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("The range increment must be nonzero and step from the first value towards the second.",
                   MsgBoxStyle.Exclamation, AFTAppName)
            Return False
        End If
        Return True
    End Function

#End Region

#Region "Licence"

    ''' <summary>
    ''' The application licence check (USB key, CrypKey, eLicense) before each calculation; without
    ''' a licence the check shows its licence dialog and ends the program.
    ''' </summary>
    Friend Sub CalculateOutput_CheckLicense()
        Dim Msg As String = ""
        CopyControl.CheckAppProtection(0, Msg, True, False)
    End Sub

#End Region

#Region "Output grid"

    ''' <summary>
    ''' The number of result columns (or rows) of a calculation: one point, two points and their
    ''' difference, or the points of the range.
    ''' </summary>
    Private Function NumResultSets(ByVal InputMode As inputmodeEnum) As Integer
        Select Case InputMode
            Case inputmodeEnum.inputmodeTwoPoints
                Return 3
            Case inputmodeEnum.inputmode2ndRange
                Return NumRangeCalcs()
            Case Else
                Return 1
        End Select
    End Function

    Private Function LayoutIndex(ByVal InputMode As inputmodeEnum) As Integer
        Return If(InputMode = inputmodeEnum.inputmodeSingle, 0, 1)
    End Function

    ''' <summary>
    ''' Sizes ResultsMatrix and the grid. With RowColOrder 0 each shown parameter is a row and each
    ''' point a column; otherwise the other way round. Row 0 and column 0 of the grid hold the
    ''' headers, so grid cell (column j, row i) shows ResultsMatrix(i, j).
    ''' </summary>
    Friend Sub SetupGridHeaders(ByVal InputMode As inputmodeEnum)
        Dim Layout As Integer = LayoutIndex(InputMode)
        Dim NumParams As Integer = OutputData.ShownParameters.Length - 1
        Dim NumSets As Integer = NumResultSets(InputMode)
        Dim ParamsInRows As Boolean = OutputData.RowColOrder(Layout) = rowcolEnum.rowcolColData
        Dim SetLabel(NumSets) As String
        Dim RangeProperty As Integer
        Dim CalcStart, CalcEnd, StepVal As Double

        If InputMode = inputmodeEnum.inputmode2ndRange Then GetRangeSettings(RangeProperty, CalcStart, CalcEnd, StepVal)
        For j As Integer = 1 To NumSets
            Select Case InputMode
                Case inputmodeEnum.inputmodeTwoPoints
                    SetLabel(j) = If(j = 3, "Difference", "Point " & j)
                Case inputmodeEnum.inputmode2ndRange
                    SetLabel(j) = CStr(CalcStart + (j - 1) * StepVal)
                Case Else
                    SetLabel(j) = "Value"
            End Select
        Next

        If ParamsInRows Then
            ReDim ResultsMatrix(NumParams, NumSets)
        Else
            ReDim ResultsMatrix(NumSets, NumParams)
        End If

        With MainForm.GRD_Output
            .Rows.Clear()
            .ColumnCount = If(ParamsInRows, NumSets, NumParams) + 1
            .RowCount = If(ParamsInRows, NumParams, NumSets) + 1
            For i As Integer = 1 To NumParams
                Dim Header As String = BuildGridHeader(OutputData.ShownParameters(i).PropertyIndex, OutputData.ShortNames(Layout) <> 0,
                                                       OutputData.WrapHeaders(Layout) <> 0, PropOutputParams(OutputData.ShownParameters(i).PropertyIndex).UsesUnits,
                                                       OutputData.ShownParameters(i).Units)
                If ParamsInRows Then .Item(0, i).Value = Header Else .Item(i, 0).Value = Header
            Next
            For j As Integer = 1 To NumSets
                If ParamsInRows Then .Item(j, 0).Value = SetLabel(j) Else .Item(0, j).Value = SetLabel(j)
            Next
            If InputMode = inputmodeEnum.inputmode2ndRange Then
                .Item(0, 0).Value = If(IsLDBFluid(), MainForm.Property1Name & " (" & MainForm.Property1Units & ")",
                                       MainForm.Property2Name & " (" & MainForm.Property2Units & ")")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes ResultsMatrix into the grid, each parameter in one number format fitted to its values.
    ''' Flag values show EMPTY_VALUE and text outputs (the phase) their name.
    ''' </summary>
    Friend Sub LoadOutputGrid(ByVal InputMode As inputmodeEnum)
        Dim ParamsInRows As Boolean = OutputData.RowColOrder(LayoutIndex(InputMode)) = rowcolEnum.rowcolColData
        Dim NumParams As Integer = OutputData.ShownParameters.Length - 1
        Dim NumSets As Integer = NumResultSets(InputMode)
        Dim Values(NumSets) As Double
        Dim MaxValue, MinValue As Double

        For i As Integer = 1 To NumParams
            For j As Integer = 1 To NumSets
                Values(j) = If(ParamsInRows, ResultsMatrix(i, j), ResultsMatrix(j, i))
            Next
            Find_MaxMin_AbsoluteValues_In_Array(Values, 1, NumSets, MaxValue, MinValue)
            Dim NumberFormat As String = GenerateNumberFormat(MinValue, MaxValue, OutputData.Digits)
            Dim TextOnly As Boolean = PropOutputParams(OutputData.ShownParameters(i).PropertyIndex).TextOnlyOutput
            For j As Integer = 1 To NumSets
                Dim Text As String
                If Values(j) <= GetSpecialOutputFlags(OutputType.Generic) Then
                    Text = EMPTY_VALUE
                ElseIf TextOnly AndAlso [Enum].IsDefined(GetType(phaseEnum), CInt(Values(j))) Then
                    Text = CType(CInt(Values(j)), phaseEnum).ToString.Substring(5)
                Else
                    Text = String.Format(NumberFormat, Values(j))
                End If
                If ParamsInRows Then MainForm.GRD_Output.Item(j, i).Value = Text Else MainForm.GRD_Output.Item(i, j).Value = Text
            Next
        Next
    End Sub

    Friend Sub SizeOutputGrid()
        With MainForm.GRD_Output
            'Wrapped headers put their units on a second line
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            'Mono sizes a row to its text without the cell's margins, which cuts off a wrapped
            'header's second line
            For Each Row As DataGridViewRow In .Rows
                For Each Cell As DataGridViewCell In Row.Cells
                    If InStr(CStr(Cell.Value), vbNewLine) > 0 Then Row.Height = Math.Max(Row.Height, TextRenderer.MeasureText(CStr(Cell.Value), .Font).Height + 6)
                Next
            Next
        End With
    End Sub

    Friend Sub ClearOutput()
        'Mono's grid keeps its first shown column when its columns go, and its next paint fails:
        'the first cell scrolls it back first
        If MainForm.GRD_Output.RowCount > 0 Then MainForm.GRD_Output.CurrentCell = MainForm.GRD_Output(0, 0)
        MainForm.GRD_Output.Rows.Clear()
        MainForm.GRD_Output.ColumnCount = 0
        SetToolsEnabled(False)
        SetGraphToolsEnabled(False)
    End Sub

    ''' <summary>
    ''' The output tools (print, export, save output) work only on a filled grid.
    ''' </summary>
    Friend Sub SetToolsEnabled(ByVal Enabled As Boolean)
        With MainForm
            .MNU_File_Print.Enabled = Enabled
            .MNU_File_PrintPreview.Enabled = Enabled
            .MNU_File_ExportOutput.Enabled = Enabled
            .MNU_File_SaveOutput.Enabled = Enabled
            .MNU_File_SaveOutputAs.Enabled = Enabled
        End With
    End Sub

    Friend Sub SetGraphToolsEnabled(ByVal Enabled As Boolean)
        MainForm.BTN_Graph.Enabled = Enabled
        MainForm.MNU_Tools_Graph.Enabled = Enabled
    End Sub

#End Region

#Region "Output files"

    ''' <summary>
    ''' Writes the grid to FileName, the cells of a row joined by Delim and each cell enclosed in
    ''' Qual.
    ''' </summary>
    Friend Sub ExportOutput(ByVal FileName As String, ByVal Delim As String, ByVal Qual As String)
        Dim Lines As New List(Of String)
        With MainForm.GRD_Output
            For i As Integer = 0 To .RowCount - 1
                Dim Cells As New List(Of String)
                For j As Integer = 0 To .ColumnCount - 1
                    Cells.Add(Qual & Replace(CStr(.Item(j, i).Value), vbNewLine, " ") & Qual)
                Next
                Lines.Add(String.Join(Delim, Cells))
            Next
        End With
        IO.File.WriteAllLines(FileName, Lines)
    End Sub

    ''' <summary>
    ''' Saves the output under its current name, as tab-separated text; an output not saved before
    ''' goes through Save As.
    ''' </summary>
    Friend Sub SaveOutputFileDialog()
        If OutputFilePathName = "" Then
            SaveOutputFileAsDialog()
        Else
            ExportOutput(OutputFilePathName, vbTab, "")
        End If
    End Sub

    Friend Sub SaveOutputFileAsDialog()
        With New SaveFileDialog
            .Title = "Save Output As"
            .Filter = "Text (*.txt)|*.txt"
            .DefaultExt = "txt"
            .FileName = OutputFileName
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            OutputFilePathName = .FileName
            OutputFileName = IO.Path.GetFileName(.FileName)
        End With
        ExportOutput(OutputFilePathName, vbTab, "")
    End Sub

#End Region

End Module
