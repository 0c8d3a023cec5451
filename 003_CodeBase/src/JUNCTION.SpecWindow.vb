Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

' The junction module's helpers for the junction editors (WeirForm, JetPumpForm): they move the
' data that all junctions share between a junction editor and its junction, through
' iCommonJunctionForm.
Partial Module JUNCTION

    ''' <summary>Shows the junction's number and name in the editor.</summary>
    Friend Sub SetupJctName(ByVal Form As iCommonJunctionForm)
        With Form.cFormJCTObj
            Form.cTXT_JctNumber.Text = If(Form.cCurrentJctIndex > 0, CStr(.Number), "")
            Form.cCMB_Name.Text = .Name
        End With
    End Sub

    ''' <summary>Loads the data all junctions share into the editor: elevations (with their unit list), initial pressure and temperature, special condition, notes.</summary>
    Friend Sub LoadCommonJctData(ByVal Form As iCommonJunctionForm)
        Load_Length_Units(Form.cCMB_ElevationUnits)
        With Form.cFormJCTObj
            If Change_ComboBox_ListIndex(Form.cCMB_ElevationUnits, .ElevationUnits) Then
                Form.cTXT_Elevation.Text = CStr(.Elevation)
                Form.cTXT_ElevationOut.Text = CStr(.ElevationOut)
            End If
            SetCheckBox(Form.cCHK_ElevationSame, Not .SecondElevationUsed)
            ' An initial head is given in length units, any other initial pressure in pressure units;
            ' checking the option loads its unit list.
            If GetUnitIndex(UNIT_TYPE_LENGTH, .InitialPressureUnits) > 0 Then
                Form.cOPT_InitialPressureHead.Checked = True
            Else
                Form.cOPT_InitialPressurePressure.Checked = True
            End If
            If Change_ComboBox_ListIndex(Form.cCMB_InitialPressureUnits, .InitialPressureUnits) Then Form.cTXT_InitialPressure.Text = CStr(.InitialPressure)
            If Change_ComboBox_ListIndex(Form.cCMB_InitialTemperatureUnits, .InitialTemperatureUnits) Then Form.cTXT_InitialTemperature.Text = CStr(.InitialTemperature)
            If .SpecialCondition = specialconditionEnum.Specialconditiontypenone Then
                Form.cOPT_SpecialCondition_None.Checked = True
            Else
                Form.cOPT_SpecialCondition_Alt2.Checked = True
            End If
            Form.cTXT_Notes.Text = .Notes
            ' The icon size list; a junction's ImageSize of 0 takes the workspace's size.
            With Form.cCMB_IconSize
                .BindStart()
                For Each Size As Integer In JctIconSizes
                    .AFTListAdd(CStr(Size), Size)
                Next
                .BindEnd()
            End With
            SetCheckBox(Form.cCHK_DefaultIconSize, .ImageSize = 0)
            If .ImageSize <> 0 Then Form.cCMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(.ImageSize)
        End With
    End Sub

    ''' <summary>
    ''' Takes the data all junctions share from the editor into its junction, the reverse of
    ''' LoadCommonJctData. With ChangeTag the number typed in the editor becomes the junction's.
    ''' </summary>
    Friend Sub XferCommonJctData(ByVal Form As iCommonJunctionForm, ByVal ChangeTag As Boolean)
        With Form.cFormJCTObj
            If ChangeTag AndAlso IsNumeric(Form.cTXT_JctNumber.Text) Then .Number = CInt(Form.cTXT_JctNumber.Text)
            .Name = Form.cCMB_Name.Text
            .Elevation = CSingle(Form.cTXT_Elevation.Text, False, False)
            .SecondElevationUsed = Form.cCHK_ElevationSame.CheckState = CheckState.Unchecked
            .ElevationOut = If(.SecondElevationUsed, CSingle(Form.cTXT_ElevationOut.Text, False, False), .Elevation)
            .ElevationUnits = Form.cCMB_ElevationUnits.Text
            .InitialPressure = CSingle(Form.cTXT_InitialPressure.Text, False, False)
            .InitialPressureUnits = Form.cCMB_InitialPressureUnits.Text
            .InitialTemperature = CSingle(Form.cTXT_InitialTemperature.Text, False, False)
            .InitialTemperatureUnits = Form.cCMB_InitialTemperatureUnits.Text
            .SpecialCondition = If(Form.cOPT_SpecialCondition_None.Checked, specialconditionEnum.Specialconditiontypenone, specialconditionEnum.Specialconditiontypeignore)
            .Notes = Form.cTXT_Notes.Text
            .ImageSize = If(Form.cCHK_DefaultIconSize.Checked, 0, Math.Max(0, Form.cCMB_IconSize.AFTListSelectedValue))
        End With
    End Sub

    Friend Sub SetCheckBox(ByVal Box As CheckBox, ByVal Checked As Boolean)
        Box.CheckState = If(Checked, CheckState.Checked, CheckState.Unchecked)
    End Sub

    ''' <summary>Marks the notes tab with image 2 while the notes hold text, as the other tabs mark their data.</summary>
    Friend Sub CheckNotesOnTab(ByVal Tab As RENVEVIATabPage, ByVal Notes As String)
        Tab.ImageIndex = If(String.IsNullOrEmpty(Trim(Notes)), -1, 2)
    End Sub

    ''' <summary>As EnableTextBox for a grid: a disabled grid is greyed and takes no edits; SetEnable disables the control too.</summary>
    Friend Sub EnableGrid(ByVal Grid As C1FlexGridClassic, ByVal State As Boolean, Optional ByVal SetEnable As Boolean = False)
        With Grid
            .Editable = If(State, EditableSettings.flexEDKbdMouse, EditableSettings.flexEDNone)
            .BackColor = If(State, SystemColors.Window, SystemColors.Control)
            If State Or SetEnable Then .Enabled = State
        End With
    End Sub

    ''' <summary>Hides the controls of an event frame; LoadFieldsforEvent shows the ones an event uses.</summary>
    Friend Sub HideAllControlsinFrame(ByVal Form As Form, ByVal Frame As Control)
        For Each Item As Control In Frame.Controls
            Item.Visible = False
        Next
    End Sub

    ''' <summary>The images of the editors' tab headers (data on the tab, notes, design alerts, optional data): blank placeholders.</summary>
    Friend TabIcons As ImageList

    Friend Sub SetTabIconImages()
        If TabIcons IsNot Nothing Then Exit Sub
        TabIcons = New ImageList
        TabIcons.ImageSize = New Size(16, 16)
        For I As Integer = 0 To 4
            TabIcons.Images.Add(New Bitmap(16, 16))
        Next
    End Sub

    ''' <summary>The junction icon sizes (pixels) of the editors' icon size list.</summary>
    Friend ReadOnly JctIconSizes() As Integer = {16, 24, 32, 48, 64}

    ''' <summary>The index of an icon size (the workspace's or a junction's) in the editors' icon size list; -1 when it is not there.</summary>
    Friend Function GetWSJctIconSizeIndex(ByVal IconSize As Integer) As Integer
        Return Array.IndexOf(JctIconSizes, IconSize)
    End Function

    ''' <summary>Whether the editors highlight the required fields, as the host's highlight menu says.</summary>
    Friend Function CheckHighlight() As Boolean
        Return FORMMDI.HighlightShown
    End Function

    Friend Function GetHighlightColor() As Color
        Return Color.Yellow
    End Function

    ''' <summary>Fills the custom junction list with "(None)" and the library's custom junctions of type JctType, each with its library index.</summary>
    Friend Sub LoadCustomData(ByVal Combo As AFTComboBox, ByVal JctType As Integer)
        With Combo
            .BindStart()
            .AFTListAdd("(None)", 0)
            For I As Integer = 1 To NumCustomJcts
                If CustomJctObj(I).JctType = JctType Then .AFTListAdd(CustomJctObj(I).CustomName, I)
            Next
            .BindEnd()
        End With
    End Sub

    ''' <summary>Selects the editor's junction's custom junction in its list.</summary>
    Friend Sub SetCustomCombo(ByVal Form As iCommonJunctionForm)
        With Form.cCMB_CustomList
            .SelectedIndex = .AFTListGetIndex(GetCustomCompIndex(Form.cFormJCTObj.CustomName))
        End With
    End Sub

    ''' <summary>The library index of the custom junction named Name; 0 when there is none.</summary>
    Friend Function GetCustomCompIndex(ByVal Name As String) As Integer
        For I As Integer = 1 To NumCustomJcts
            If CustomJctObj(I).CustomName = Name Then Return I
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The index of the junction after (or, for a negative index, before) junction Index in number
    ''' order; SameType keeps to the junction's type. The junction itself when there is no other.
    ''' </summary>
    Friend Function FindNextJct(ByVal Index As Integer, ByVal SameType As Boolean) As Integer
        Dim Current As Integer = Math.Abs(Index)
        Dim Found As Integer = Current
        For I As Integer = 1 To MaxJctIndex
            If I = Current OrElse JctObj(I) Is Nothing Then Continue For
            If SameType AndAlso JctObj(I).JctType <> JctObj(Current).JctType Then Continue For
            If Index > 0 Then
                If JctObj(I).Number > JctObj(Current).Number AndAlso (Found = Current OrElse JctObj(I).Number < JctObj(Found).Number) Then Found = I
            ElseIf JctObj(I).Number < JctObj(Current).Number AndAlso (Found = Current OrElse JctObj(I).Number > JctObj(Found).Number) Then
                Found = I
            End If
        Next
        Return Found
    End Function

    ''' <summary>A new junction takes the elevation last entered, when the preference to do so (ElevationSpecified 2) is set.</summary>
    Friend Sub SetLastElevationData(ByVal Combo As AFTComboBox, ByVal Text As TextBox)
        If ParameterData.ElevationSpecified <> 2 Then Exit Sub
        If Change_ComboBox_ListIndex(Combo, ParameterData.LastElevationUnits) Then Text.Text = CStr(ParameterData.LastElevation)
    End Sub

    ''' <summary>A pressure (or, when IsPressure is False, a head) must be a number; a negative pressure entry must not be below absolute zero. Empty is allowed.</summary>
    Friend Sub CheckSpecWinPressure(ByVal Text As TextBox, ByVal Combo As AFTComboBox, ByVal Description As String, ByRef ErrorFlag As Boolean, ByVal IsPressure As Boolean)
        If Len(Text.Text) = 0 Then Exit Sub
        If Not IsNumeric(Text.Text) Then
            RefuseEntry(Text, "Improper entry for " & Description & ".", ErrorFlag)
        ElseIf IsPressure AndAlso CDbl(Text.Text) < 0 AndAlso ConvertPressure(CDbl(Text.Text), Combo.Text, "psia") < 0 Then
            RefuseEntry(Text, "Negative absolute pressures are not physically possible." & vbCrLf & " Please enter a new pressure for the " & Description & ".", ErrorFlag)
        End If
    End Sub

    ''' <summary>A temperature must be a number; a negative entry must not be below absolute zero. Empty is allowed.</summary>
    Friend Sub CheckSpecWinTemperature(ByVal Text As TextBox, ByVal Combo As AFTComboBox, ByRef ErrorFlag As Boolean)
        If Len(Text.Text) = 0 Then Exit Sub
        If Not IsNumeric(Text.Text) Then
            RefuseEntry(Text, "Improper entry for temperature.", ErrorFlag)
        ElseIf CDbl(Text.Text) < 0 AndAlso ConvertTemperature(CDbl(Text.Text), Combo.Text, "deg. R") < 0 Then
            RefuseEntry(Text, "Temperatures below absolute zero are not physically possible.", ErrorFlag)
        End If
    End Sub

    ' Tells why an entry is refused, puts the focus on it and sets ErrorFlag.
    Private Sub RefuseEntry(ByVal Text As TextBox, ByVal Message As String, ByRef ErrorFlag As Boolean)
        ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Text.FindForm(), -1, MessageBoxDefaultButton.Button1, Nothing)
        If Text.Enabled And Text.Visible Then Text.Focus()
        ErrorFlag = True
    End Sub

    ''' <summary>After an editor's OK: the junction's pipes are joined again and the model counts as changed.</summary>
    Friend Sub DoFinalJctSpecXfer(ByVal JctIndex As Integer)
        JctObj(JctIndex).SetConnectedPipes(False)
        ModelSavedFlag = False
    End Sub

    ''' <summary>Sizes a table for NumPoints rows of data, at least the preference's number of rows, after its FixedRows header rows.</summary>
    Friend Sub ResetMaxGridRowsOnDataLoad(ByVal Grid As C1FlexGridClassic, ByVal NumPoints As Integer, ByVal FixedRows As Integer, ByVal Unused As Boolean)
        Grid.Rows = Math.Max(NumPoints, GeneralPref.MaxDataPointsInTables) + FixedRows
    End Sub

    ''' <summary>Writes an error of a junction editor to the error log of the program's data folder.</summary>
    Friend Sub LogError(ByVal ModuleName As String, ByVal ProcedureName As String, Optional ByVal Number As Integer = 0, Optional ByVal Description As String = "", Optional ByVal Source As String = "")
        Try
            IO.File.AppendAllText(IO.Path.Combine(IO.Path.GetTempPath(), "CodeBaseErrors.log"), $"{Now:u} {ModuleName}.{ProcedureName}: {Number} {Description} {Source}{vbCrLf}")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>How a jet pump's supply flow is given.</summary>
    Friend Enum SuppliedFlowTypeEnum As Integer
        suppliedflowVolumetric = 0
        suppliedflowMass = 1
    End Enum

    ''' <summary>How a jet pump's supply pressure is given.</summary>
    Friend Enum SuppliedPressureTypeEnum As Integer
        suppliedpressureHead = 0
        suppliedpressurePressure = 1
    End Enum

    ''' <summary>
    ''' Shows the points of Data (X against the Y values of group 1) in a graph window beside
    ''' Owner. Empty axis titles take the data's units.
    ''' </summary>
    Friend Sub DisplayQuickGraphData(ByVal Owner As Form, ByVal Data As CRawDataSet, ByVal XTitle As String, ByVal YTitle As String, ByVal Title As String, ByVal Unused1 As Integer, ByVal Unused2 As String, ByVal Unused3 As String, ByVal Unused4 As String, ByVal Unused5 As Single, ByVal Unused6 As Single, ByVal Unused7 As Single, ByVal Unused8 As Single, ByVal Unused9 As Single)
        Dim GraphForm As New QuickGraphForm
        Dim Points As New DevExpress.XtraCharts.Series(Title, DevExpress.XtraCharts.ViewType.Line)
        For Row As Integer = 1 To Data.NumDataPoints
            Points.Points.Add(New DevExpress.XtraCharts.SeriesPoint(Data.XValue(Row), Data.YValue(Row, 1)))
        Next
        With GraphForm
            .Text = Title
            .LBL_Text_0.Text = Title
            .GRA_Curve.SetDefaultStyle(True)
            .GRA_Curve.Series.Clear()
            .GRA_Curve.Series.Add(Points)
            .GRA_Curve.AxisX.Title.Text = If(XTitle = "", Data.XUnits, XTitle)
            .GRA_Curve.AxisY.Title.Text = If(YTitle = "", Data.YUnits(1), YTitle)
            .Show(Owner)
        End With
    End Sub

    ''' <summary>Set when an editor changed what the workspace draws, so the host redraws it.</summary>
    Friend GraphicsChange As Boolean

    ''' <summary>Shows the numbers of the pipes joined to the editor's junction: upstream the pipe that ends at it, downstream the one that starts there; "None" where there is none.</summary>
    Friend Sub SetPipeLabels(ByVal Form As iCommonJunctionForm, ByVal Unused As Boolean)
        Form.cLBL_ConnectedPipe_Upstream.Text = "None"
        Form.cLBL_ConnectedPipe_Downstream.Text = "None"
        For I As Integer = 1 To MaxPipeIndex
            If PipeObj(I) Is Nothing Then Continue For
            If PipeObj(I).DownstreamJctIndex = Form.cCurrentJctIndex Then Form.cLBL_ConnectedPipe_Upstream.Text = CStr(PipeObj(I).Number)
            If PipeObj(I).UpstreamJctIndex = Form.cCurrentJctIndex Then Form.cLBL_ConnectedPipe_Downstream.Text = CStr(PipeObj(I).Number)
        Next
    End Sub

    ''' <summary>A change of the units under a custom junction's values ends the custom junction: the list goes back to "(None)".</summary>
    Friend Sub ChkCustomVal(ByVal Combo As AFTComboBox)
        If Combo.SelectedIndex > 0 Then Combo.SelectedIndex = 0
    End Sub

    ''' <summary>True when every field of DataString (fields parted by the separator of SepType) is empty.</summary>
    Friend Function AreAllFieldsNull(ByVal DataString As String, ByVal SepType As Integer) As Boolean
        For Each Field As String In DataString.Split(GetSepTypeCharacter(SepType))
            If Trim(Field) <> "" Then Return False
        Next
        Return True
    End Function

    ''' <summary>Selects a junction (Index &gt; 0) or a pipe (Index &lt; 0) on the workspace; the others are deselected unless AddToSelection.</summary>
    Friend Sub SelectObjectGraphics(ByVal Index As Integer, ByVal AddToSelection As Boolean)
        For I As Integer = 1 To MaxJctIndex
            If JctObj(I) IsNot Nothing AndAlso (Not AddToSelection Or I = Index) Then JctObj(I).Selected = (I = Index)
        Next
        GraphicsChange = True
    End Sub

    ''' <summary>Pastes the clipboard's text (columns parted by tabs, rows by new lines) into a table from its current data cell on, adding rows as needed.</summary>
    Friend Sub SpecWindowPasteMultipliers(ByVal Grid As C1FlexGridClassic)
        If Not Clipboard.ContainsText() Then Exit Sub
        Dim Lines() As String = Clipboard.GetText().Replace(vbCrLf, vbLf).TrimEnd(CChar(vbLf)).Split(CChar(vbLf))
        Dim FirstRow As Integer = Math.Max(Grid.Row, 1)
        Dim FirstCol As Integer = Math.Max(Grid.Col, 1)
        If Grid.Rows < FirstRow + Lines.Length Then Grid.Rows = FirstRow + Lines.Length
        For I As Integer = 0 To Lines.Length - 1
            Dim Fields() As String = Lines(I).Split(CChar(vbTab))
            For J As Integer = 0 To Math.Min(Fields.Length, Grid.Cols - FirstCol) - 1
                Grid.TextMatrix(FirstRow + I, FirstCol + J) = Trim(Fields(J))
            Next
        Next
    End Sub

    ''' <summary>Copies a table's data rows (and with IncludeHeaders its units row) to the clipboard as tab-separated text.</summary>
    Friend Sub SpecWindowCopyMultipliers(ByVal Grid As C1FlexGridClassic, ByVal IncludeHeaders As Boolean, ByVal NoRTF As Boolean)
        Dim Text As New System.Text.StringBuilder
        For Row As Integer = If(IncludeHeaders, 0, 1) To Grid.Rows - 1
            Dim Fields As New List(Of String)
            For Col As Integer = 1 To Grid.Cols - 1
                Fields.Add(Grid.TextMatrix(Row, Col))
            Next
            If Fields.Exists(Function(Field) Field <> "") Then Text.AppendLine(String.Join(vbTab, Fields))
        Next
        If Text.Length > 0 Then Clipboard.SetText(Text.ToString())
    End Sub

    ''' <summary>Reads a text file picked by the user into a table: one row a line, values parted by tabs, commas or spaces.</summary>
    Friend Sub SpecWindowImportMultipliers(ByVal Grid As C1FlexGridClassic, ByVal Mode As Integer)
        With FORMMDI.CMDialogOpen
            .Filter = "Text files (*.txt;*.csv)|*.txt;*.csv|All files (*.*)|*.*"
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim Lines() As String = IO.File.ReadAllLines(.FileName)
            Dim Row As Integer = 0
            Grid.Clear(Global.C1.Win.C1FlexGrid.ClearFlags.Content, 1, 1, Grid.Rows - 1, Grid.Cols - 1)
            For Each Line As String In Lines
                Dim Fields() As String = Line.Split(New Char() {CChar(vbTab), ","c, " "c}, StringSplitOptions.RemoveEmptyEntries)
                If Fields.Length = 0 Then Continue For
                Row += 1
                If Grid.Rows <= Row Then Grid.Rows = Row + 1
                For Col As Integer = 1 To Math.Min(Fields.Length, Grid.Cols - 1)
                    Grid.TextMatrix(Row, Col) = Fields(Col - 1)
                Next
            Next
        End With
    End Sub

    ''' <summary>Adds a time offset the user enters to every time of a transient table (its first data column).</summary>
    Friend Sub SpecWindowAddTimeOffset(ByVal Grid As C1FlexGridClassic, ByVal Owner As Form)
        Dim Answer As String = InputBox("Time offset to add to all times (" & Grid.TextMatrix(0, 1) & "):", Owner.Text, "0")
        If Not IsNumeric(Answer) Then Exit Sub
        For Row As Integer = 1 To Grid.Rows - 1
            If IsNumeric(Grid.TextMatrix(Row, 1)) Then Grid.TextMatrix(Row, 1) = CStr(CDbl(Grid.TextMatrix(Row, 1)) + CDbl(Answer))
        Next
    End Sub

    ''' <summary>Lists the cost data applied to a junction; without a cost database none is.</summary>
    Friend Sub FillJctCostInfo(ByVal List As AFTListBox, ByVal Jct As CJctCommon)
        List.Items.Clear()
    End Sub

    ''' <summary>
    ''' Marks the sizing tab with image 3 while the junction's cost counts (CostFlag above 0: in the
    ''' cost report, or in the optimization as well).
    ''' </summary>
    Friend Sub CheckOptimizationOnTab(ByVal Tab As RENVEVIATabPage, ByVal OptimizeFlag As Integer, ByVal CostFlag As Integer, ByVal Unused As Integer)
        Tab.ImageIndex = If(CostFlag > 0, 3, -1)
    End Sub

End Module

Partial Module CompData
    Friend DesignAlertMgr As New CDesignAlertManager

    Friend Enum objtypesEnum As Integer
        objtypeJct = OT_JUNCTION
        objtypePipe = OT_PIPE
    End Enum
End Module

Partial Module WORKMOD
    Friend Enum PopUpConstants As Integer
        popupSelectData = 0
    End Enum

    ''' <summary>The pop-up that shows an object's data while the right mouse button is held on its label.</summary>
    Friend globalToolTip As New PopUpToolTip

    ''' <summary>Shows the number and name of pipe or junction Number just under Owner.</summary>
    Friend Sub globalToolTipShow(ByVal ObjType As objtypesEnum, ByVal Number As Integer, ByVal Owner As Control, ByVal PopUp As PopUpConstants, ByVal Unused As Boolean)
        Dim Text As String = ""
        Dim Index As Integer
        If ObjType = objtypesEnum.objtypePipe Then
            Index = PipeIndexFromTag(Number)
            If Index > 0 Then Text = "P" & CStr(PipeObj(Index).Number) & " " & PipeObj(Index).Name
        Else
            Index = JctIndexFromTag(Number)
            If Index > 0 Then Text = JctObj(Index).NumberAndName(True, 1, False)
        End If
        If Text <> "" Then globalToolTip.ShowBelow(Text, Owner)
    End Sub
End Module

''' <summary>The pop-up of object data: shown under a label, hidden again when the mouse button is released.</summary>
Friend Class PopUpToolTip
    Inherits ToolTip
    Private LastOwner As Control

    Friend Sub ShowBelow(ByVal Text As String, ByVal Owner As Control)
        LastOwner = Owner
        Show(Text, Owner, 0, Owner.Height)
    End Sub

    Friend Overloads Sub Hide()
        If LastOwner IsNot Nothing Then Hide(LastOwner)
    End Sub
End Class
