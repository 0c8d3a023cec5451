' A dialog that lets the user pick new units for one shown output parameter, then rewrites that
' parameter's values in the main output grid. On load it fills the unit list for the parameter's
' unit type and selects the current units. Pressing OK, double-clicking the list or pressing the
' preferred-units button all run ChangeGrid. ChangeGrid converts each value in the parameter's
' grid row or column from the old units to the new ones, gives them one shared number format,
' rebuilds the header cell and restores the grid's selection and scroll position. The caller sets
' OutputParameter and OutputParameterIndex before the form loads, because Load_Values reads them.
#Region "Option Statements"
Option Explicit On
Option Strict On

#End Region


Friend Class UnitChangeForm


#Region "Member Variables"
    Private mvarApplyTo As Integer
    Private mvarObjType As Integer
#End Region

#Region "External Variables Set By Calling Object"
    ''' <summary>
    ''' OutputParameter supplies the property index and the old units. OutputParameterIndex selects
    ''' the entry in CompData.OutputData.ShownParameters whose Units ChangeGrid overwrites.
    ''' </summary>
    Friend OutputParameter As CompData.ShownParameter
    Friend OutputParameterIndex As Integer
#End Region

#Region "Internal Variables Set By Calling Object"
    ''' <summary>
    ''' Built in UnitChangeForm_Load. The ApplyTo setter indexes this array, so ApplyTo can only be
    ''' set after the form has loaded.
    ''' </summary>
    Private OPT_ApplyTo() As System.Windows.Forms.RadioButton
#End Region

#Region "Property ApplyTo"
    Friend Property ApplyTo() As Integer
        Get
            ApplyTo = mvarApplyTo
        End Get
        Set(ByVal Value As Integer)
            mvarApplyTo = Value
            ' The value is used as an index into the two-button array, so only 0 and 1 are in
            ' range.
            Me.OPT_ApplyTo(mvarApplyTo).Checked = True
        End Set
    End Property
#End Region

#Region "Property ObjType"

    Friend Property ObjType() As Integer
        Get
            ObjType = mvarObjType
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode = True Then On Error Resume Next
            mvarObjType = Value
            ' Each assignment hides the group and takes its height off the form again, whatever
            ' the previous state was.
            Me.GBX_ApplyTo.Visible = False
            Me.Height = Me.Height - Me.GBX_ApplyTo.Height
        End Set
    End Property
#End Region

#Region "ChangeGrid"

    Private Sub ChangeGrid()
        Dim CurCol As Integer

        Dim OldUnits As String
        Dim NewUnits As String
        Dim Output As DataGridView
        Dim SaveCell As DataGridViewCell
        Dim Span As Integer
        Dim tempLeft As Integer
        Dim tempTop As Integer

        Dim I_Recs As Integer
        Dim Values() As Double
        Dim MaxValue As Double
        Dim MinValue As Double
        Dim FormatValues As String

        ' Single input mode uses slot 0 of the per-mode output settings (RowColOrder, ShortNames,
        ' WrapHeaders). Every other mode uses slot 1.
        If MainForm.InputMode = inputmodeEnum.inputmodeSingle Then
            CurCol = 0
        Else
            CurCol = 1
        End If

        Dim CO As rowcolEnum = CompData.OutputData.RowColOrder(CurCol)
        NewUnits = LST_Units.Text
        NewUnits = Trim(NewUnits)

        Output = MainForm.GRD_Output
        SaveCell = Output.CurrentCell
        tempLeft = Output.HorizontalScrollingOffset
        tempTop = Output.FirstDisplayedScrollingRowIndex


        ' With column data the parameter's values run along the current row, so the count is the
        ' column count. Otherwise they run down the current column.
        If CO = rowcolEnum.rowcolColData Then
            I_Recs = Output.ColumnCount
        Else
            I_Recs = Output.RowCount
        End If


        OldUnits = Me.OutputParameter.Units

        ' The old units are captured first, so the loop still converts from them after the shown
        ' parameter is switched to the new units.
        CompData.OutputData.ShownParameters(OutputParameterIndex).Units = NewUnits

        ' Only indices 1 to I_Recs-1 are filled, because index 0 is the header cell. Values(0)
        ' stays zero but still falls inside the range passed to the max/min search.
        ReDim Values(I_Recs)

        ' For example, with column data and 5 columns, cells 1 to 4 of the current row are read by
        ' moving CurrentCell onto each one.
        For Span = 1 To I_Recs - 1
            If CO = rowcolEnum.rowcolColData Then
                Output.CurrentCell = Output.Item(Span, Output.CurrentCell.RowIndex)
            Else
                Output.CurrentCell = Output.Item(Output.CurrentCell.ColumnIndex, Span)
            End If

            ' Thousands separators are stripped before the cell text is parsed. The number is then
            ' converted from OldUnits to NewUnits for the parameter's unit type.
            Values(Span) = Units.ConvertValue(Common.CDouble(StripThousandSep(CStr(Output.CurrentCell.Value)), False, False), PropOutputParams(OutputParameter.PropertyIndex).UnitType, OldUnits, NewUnits)
        Next Span


        Common.Find_MaxMin_AbsoluteValues_In_Array(Values, 0, I_Recs - 1, MaxValue, MinValue)
        ' One format built from the extremes and the output digit setting is applied to every
        ' converted value, so the whole row or column looks alike.
        FormatValues = CompData.GenerateNumberFormat(MinValue, MaxValue, CompData.OutputData.Digits)

        If CO = rowcolEnum.rowcolColData Then
            For Span = 1 To I_Recs - 1
                Output.CurrentCell = Output.Item(Span, Output.CurrentCell.RowIndex)
                Output.CurrentCell.Value = String.Format(FormatValues, Values(Span))
            Next Span

        Else
            For Span = 1 To I_Recs - 1
                Output.CurrentCell = Output.Item(Output.CurrentCell.ColumnIndex, Span)
                Output.CurrentCell.Value = String.Format(FormatValues, Values(Span))
            Next Span


        End If


        ' The header cell at index 0 of the same row or column is rebuilt so that it names the new
        ' units.
        If CO = rowcolEnum.rowcolColData Then
            Output.CurrentCell = Output.Item(0, Output.CurrentCell.RowIndex)
        Else
            Output.CurrentCell = Output.Item(Output.CurrentCell.ColumnIndex, 0)
        End If

        Output.CurrentCell.Value = OutputMod.BuildGridHeader(OutputParameter.PropertyIndex, (CompData.OutputData.ShortNames(CurCol) <> 0), (CompData.OutputData.WrapHeaders(CurCol) <> 0), True, NewUnits)

        ' The loops moved CurrentCell, so the user's cell and scroll position are put back before
        ' the grid is resized.
        Output.CurrentCell = SaveCell
        Output.HorizontalScrollingOffset = tempLeft
        Output.FirstDisplayedScrollingRowIndex = tempTop
        SizeOutputGrid()
        Output = Nothing


    End Sub
#End Region

#Region "Subroutine Load_Values"
    Private Sub Load_Values()

        ' The current units appear in parentheses under the control name.
        Me.LBL_Grid.Text = PropOutputParams(OutputParameter.PropertyIndex).OutputCtrlName & vbCrLf & "(" & OutputParameter.Units & ")"
        Me.LBL_Description.Text = PropOutputParams(OutputParameter.PropertyIndex).Description

        Me.LST_Units.Items.Clear()
        With PropOutputParams(OutputParameter.PropertyIndex)
            ' A unit type of -1 leaves the list empty with nothing selected.
            If .UnitType <> -1 Then
                Units.LoadUnitsInControl(Me.LST_Units, .UnitType)
                Me.LST_Units.SelectedIndex = Common.Find_ListBox_ListIndex((Me.LST_Units), OutputParameter.Units)
            End If


        End With
    End Sub
#End Region

#Region "Subroutine LST_Units_DoubleClick"
    Private Sub LST_Units_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_Units.DoubleClick
        ' A double-click applies the selected units at once, the same way OK does.
        Call BTN_OK_Click()
    End Sub
#End Region

#Region "Subroutine UnitChangeForm_Load"
    Private Sub UnitChangeForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OPT_ApplyTo = New System.Windows.Forms.RadioButton() {Me.OPT_ApplyTo0, Me.OPT_ApplyTo1}

        SetFonts(Me)

        Call Load_Values()

    End Sub
#End Region

#Region "Subroutine OPT_ApplyTo0_CheckedChanged"
    Private Sub OPT_ApplyTo0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ApplyTo0.CheckedChanged, OPT_ApplyTo1.CheckedChanged
        ' Both buttons share this handler. It writes the checked option straight to the field,
        ' without going through the ApplyTo setter.
        mvarApplyTo = Common.GetOption(OPT_ApplyTo)
    End Sub
#End Region

#Region "Subroutine BTN_OK_Click"
    Private Sub BTN_OK_Click() Handles BTN_OK.Click
        ' Any error in ChangeGrid jumps to the message. The dialog then stays open with no
        ' DialogResult, and some cells may already hold converted values.
        On Error GoTo ERROR_CONVERSION_ERROR
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Call ChangeGrid()
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
        Exit Sub

ERROR_CONVERSION_ERROR:
        MsgBox("An error occurred changing units. Values shown in window" & _
                " may be in error. Rerun model to insure correct values.", MsgBoxStyle.Exclamation, AFTAppName)
        Err.Number = 0

    End Sub
#End Region

#Region "Subroutine BTN_Cancel_Click"
    Private Sub BTN_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "Subroutine BTN_UsePreferred_Click"
    Private Sub BTN_UsePreferred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UsePreferred.Click
        If EXE_Mode = True Then On Error Resume Next
        With PropOutputParams(OutputParameter.PropertyIndex)
            ' A parameter with no unit type has no preferred units to look up.
            If .UnitType = -1 Then Exit Sub
            Dim UnitCode As String = CompData.ParameterData.PreferredUnits(.UnitType)

            Dim Index As Integer = Common.Find_ListBox_ListIndex(Me.LST_Units, UnitCode)
            ' If the preferred unit is missing from the list, nothing happens. Otherwise it is
            ' selected and applied through the OK path, which closes the dialog.
            If Index > -1 Then
                Me.LST_Units.SelectedIndex = Index
                Call BTN_OK_Click()
            End If


        End With
    End Sub

#End Region

End Class
