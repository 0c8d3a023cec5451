' Lets the user mark general workspace groups as fluid groups and edit each group's fluid,
' temperature and pressure. On load it snapshots WkspGroups into TempGroupMgr and fills
' GRD_Groups, one row per general group, with each row's RowData holding the group's index in
' WkspGroups. Cell-button edits go straight into WkspGroups through the temporary FormPipeObj, and
' GRD_Fluid then shows the selected group's properties. OK writes the checkbox states back as
' Apply flags. Cancel restores the whole snapshot, which also undoes any fluid edits made while
' the form was open.
Imports C1.Win.C1FlexGrid.Classic

Friend Class FluidGroupForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scratch pipe marked as temporary in Load. It carries one group's fluid data into and out of
    ''' the system properties dialog.
    ''' </summary>
    Friend FormPipeObj As CPipe
    ''' <summary>
    ''' Copy of WkspGroups taken in Load before any edit. Cancel restores it, so it must be filled
    ''' before the first cell-button edit.
    ''' </summary>
    Private TempGroupMgr As CGroupManager

    ''' <summary>
    ''' Row numbers in GRD_Fluid: name at 0, temperature at 1, pressure at 2. These match the labels
    ''' UpdateVariableProperties writes in column 0.
    ''' </summary>
    Private Enum fluidDataEnum
        fluidDataName
        fluidDataTemperature
        fluidDataPressure
    End Enum
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        ' Fluid edits from the cell button are written directly into WkspGroups, so copying the
        ' snapshot back is what discards them.
        Call WkspGroups.CopyMeFrom(TempGroupMgr)
        TempGroupMgr = Nothing
    End Sub

    Private Sub BTN_GroupManager_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_GroupManager.Click
        Dim NewForm As GroupManagerForm

        NewForm = New GroupManagerForm
        With NewForm
            ' Create, rename and delete are turned off, so from here the group manager can be used
            ' without changing the set of groups.
            .BTN_CreateGroup.Enabled = False
            .BTN_RenameGroup.Enabled = False
            .BTN_DeleteGroup.Enabled = False
            Call .SetUpGroupManagerForm(False, -1)
        End With
    End Sub
    Private Sub BTN_SameAsParent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click
        Dim Dummy As Integer
        If EXE_Mode Then On Error Resume Next

        Cursor.Current = Cursors.WaitCursor

        With ScenarioMgr.ActiveScenario
            Dummy = 999
            ' Dummy is passed by reference to the active scenario's copy-from-parent routine.
            Call .SetSysPropsSameAsParent_Fathom(Dummy)
            ' The parent copy can change group data, so the grid is rebuilt from WkspGroups
            ' instead of being patched row by row.
            Call SetupGrid()
            Cursor.Current = Cursors.Default

            With BTN_OK
                If .Visible And .Enabled Then
                    Call .Focus()
                End If
            End With
        End With
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        Call Get_Help(596)
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        Dim i As Integer
        Dim RowNum As Integer
        With GRD_Groups
            ' Row 0 is the header, so data rows run from 1. RowData maps each row back to its
            ' group, because groups that are not general get no row.
            For i = 1 To .Rows - 1
                RowNum = CInt(GRD_Groups.get_RowData(i))
                ' Apply is set only when the row is checked and its fluid cell is not empty.
                ' SetupGrid writes "None" for groups with no fluid, and that text counts as not
                ' empty.
                If Not EmptyString(.get_TextMatrix(i, 2)) And (.Cell(CellPropertySettings.flexcpChecked, i, 0, i, 0) = CellCheckedSettings.flexChecked) Then
                    WkspGroups(RowNum).Apply = True
                Else
                    WkspGroups(RowNum).Apply = False
                End If
            Next i
        End With
        Call Close()
    End Sub

    Private Sub FluidGroupForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        ' Ctrl+K is caught and ignored. Only F1, key code 112, does anything here: it opens help.
        If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
            'Blank don't do anything.
        ElseIf KeyCode = 112 Then 'F1 is pressed
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If
    End Sub
    ''' <summary>
    ''' Fills GRD_Fluid for one group. The column 0 labels and the alignments are always written,
    ''' but the values are filled only when a data row of GRD_Groups is selected.
    ''' </summary>
    Private Sub UpdateVariableProperties(ByRef GroupIndex As Integer)
        Dim Index As Integer

        With GRD_Fluid
            Call .set_TextMatrix(0, 0, "Fluid")
            Call .set_TextMatrix(1, 0, "Default Temperature")
            Call .set_TextMatrix(2, 0, "Default Pressure")

            Call .set_ColAlignment(1, AlignmentSettings.flexAlignRightCenter)
            Call .set_ColAlignment(2, AlignmentSettings.flexAlignLeftCenter)
        End With

        If GRD_Groups.Row = 0 Then
        Else
            With WkspGroups(GroupIndex)
                ' Looks up the project fluid that matches the group's fluid name and type. The
                ' code treats an index above 0 as a match.
                Index = FindProjectFluidIndex(SystemData, WkspGroups(GroupIndex).Fluidname, .FluidType, 0)

                ' The display name depends on the alias. If the alias equals the group's name, the
                ' name is shown alone. If the alias differs and is not empty, it is shown as the
                ' alias followed by the name in AddParen. If the alias is empty, the name is shown
                ' alone.
                If Not EmptyString(.Fluidname) And (Index > 0) Then
                    If (SystemData.ProjectFluid(Index).FluidNameAlias = .Fluidname) Then
                        GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataName, 1, .Fluidname)
                    ElseIf Not EmptyString(SystemData.ProjectFluid(Index).FluidNameAlias) Then
                        GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataName, 1, SystemData.ProjectFluid(Index).FluidNameAlias & " " & AddParen(.Fluidname, False))
                    Else
                        GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataName, 1, .Fluidname)
                    End If
                Else
                    ' With no fluid name or no match, project fluid 1 supplies the alias, labelled
                    ' "Unspecified".
                    Index = 1
                    If Not EmptyString(SystemData.ProjectFluid(Index).FluidNameAlias) Then
                        GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataName, 1, SystemData.ProjectFluid(Index).FluidNameAlias & " " & AddParen("Unspecified", False))
                    Else
                        GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataName, 1, "Unspecified")
                    End If
                End If

                ' Missing units blank the temperature row. Missing pressure units show special
                ' output text instead.
                If Not UnitsExist(.TemperatureUnits) Then
                    GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataTemperature, 1, "")
                    GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataTemperature, 2, "")
                Else
                    GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataTemperature, 1, ToSTR(.Temperature))
                    GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataTemperature, 2, .TemperatureUnits)
                End If
                If Not UnitsExist(.PressureUnits) Then
                    GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataPressure, 1, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                    GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataPressure, 2, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                Else
                    GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataPressure, 1, ToSTR(.Pressure))
                    GRD_Fluid.set_TextMatrix(fluidDataEnum.fluidDataPressure, 2, .PressureUnits)
                End If
            End With

            GRD_Fluid.Visible = True
            ' Resizes the grid to fit the values just written.
            Call SizeGridGeneric(GRD_Fluid, 10, 0, False, False)
        End If
    End Sub
    Private Sub FluidGroupForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        ' The control box is removed, so the window can be left only through the form's own
        ' buttons.
        Call AddOrRemoveControlBox(Me, False)

        Call SetFonts(Me)

        ' Sorting is off so that rows stay in the order SetupGrid adds them.
        GRD_Groups.AllowSorting = Global.C1.Win.C1FlexGrid.AllowSortingEnum.None
        GRD_Fluid.AllowSorting = Global.C1.Win.C1FlexGrid.AllowSortingEnum.None

        FormPipeObj = Nothing
        FormPipeObj = New CPipe
        FormPipeObj.ThisIsATempObj = True

        TempGroupMgr = New CGroupManager
        ' The snapshot is taken before SetupGrid and before any edit can reach WkspGroups.
        Call TempGroupMgr.CopyMeFrom(WkspGroups)

        Call SetupGrid()

        If ScenarioMgr.CurrentNumber = 1 Then
            ' When the current scenario number is 1, the parent copy is not offered.
            BTN_SameAsParent.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds GRD_Groups from WkspGroups and is called again after the parent copy. Setting Rows
    ''' to 1 keeps only the header, so calling it twice does not duplicate rows.
    ''' </summary>
    Private Sub SetupGrid()
        If EXE_Mode Then On Error Resume Next

        Dim j As Integer
        Dim i As Integer
        Dim TempRow As Integer

        With GRD_Groups
            .set_TextMatrix(0, 0, "Use As" & vbNewLine & "Fluid Group")
            .set_TextMatrix(0, 1, "Group")
            .set_TextMatrix(0, 2, "Fluid")
            For j = 0 To 2
                .set_FixedAlignment(j, AlignmentSettings.flexAlignCenterBottom)
            Next j

            .Rows = 1

            ' Only general groups get rows. For example, if groups 1 and 3 are general and group 2
            ' is not, grid rows 1 and 2 get RowData 1 and 3.
            For i = 1 To WkspGroups.NumGroups
                If WkspGroups(i).GroupType = CGroup.grouptypeEnum.grouptypeGeneral Then
                    .AddItem("")
                    TempRow = .Rows - 1
                    If WkspGroups(i).Apply Then
                        .Cell(CellPropertySettings.flexcpChecked, TempRow, 0, TempRow, 0) = CellCheckedSettings.flexChecked
                    Else
                        .Cell(CellPropertySettings.flexcpChecked, TempRow, 0, TempRow, 0) = CellCheckedSettings.flexUnchecked
                    End If
                    .set_TextMatrix(TempRow, 1, WkspGroups(i).GroupName)
                    ' A FluidType of 0 or less means the group has no fluid yet.
                    If WkspGroups(i).FluidType > 0 Then
                        .set_TextMatrix(TempRow, 2, WkspGroups(i).Fluidname)
                    Else
                        .set_TextMatrix(TempRow, 2, "None")
                    End If

                    .set_RowData(.Rows - 1, i)
                End If
            Next i

            ' The "..." combo list gives column 2 an ellipsis button, which raises
            ' CellButtonClick.
            .set_ColComboList(2, "...")

            .set_ColAlignment(1, AlignmentSettings.flexAlignLeftCenter)
            .set_ColAlignment(2, AlignmentSettings.flexAlignLeftCenter)

            .Cell(CellPropertySettings.flexcpPictureAlignment, 1, 0, .Rows - 1, 1) = PictureAlignmentSettings.flexPicAlignCenterCenter

            .AutoSize(0)
            .set_ColWidth(1, 260)
            .set_ColWidth(2, 200)
            .AutoSizeRow(0)
        End With
    End Sub
    Private Sub GRD_Groups_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Groups.BeforeEdit
        ' Group names in column 1 are display-only. Column 0's checkbox and column 2's button stay
        ' usable.
        If eventArgs.Col = 1 Then
            eventArgs.Cancel = True
        End If
    End Sub
    Private Sub GRD_Groups_CellButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Groups.CellButtonClick
        If EXE_Mode Then On Error Resume Next

        Dim GroupIndex As Integer
        Dim NewForm As SystemPropertiesForm_Fathom
        Dim ReturnVal As DialogResult

        GroupIndex = CInt(GRD_Groups.get_RowData(eventArgs.Row))

        ' A RowData of 0 means the row is not mapped to any group.
        If GroupIndex = 0 Then Exit Sub

        With FormPipeObj
            ' A group with its own fluid seeds the dialog with that data. Otherwise the dialog
            ' starts from project fluid 1 and the system-wide pressure and temperature.
            If WkspGroups(GroupIndex).FluidType > 0 Then
                .FluidType = WkspGroups(GroupIndex).FluidType
                .FluidName = WkspGroups(GroupIndex).Fluidname
                .FluidPressure = WkspGroups(GroupIndex).Pressure
                .FluidPressureUnits = WkspGroups(GroupIndex).PressureUnits
                .FluidTemperature = WkspGroups(GroupIndex).Temperature
                .FluidTemperatureUnits = WkspGroups(GroupIndex).TemperatureUnits
            Else
                .FluidType = SystemData.ProjectFluid(1).FluidType
                .FluidName = SystemData.ProjectFluid(1).FluidName
                .FluidPressure = SystemData.Pressure
                .FluidPressureUnits = SystemData.PressureUnits
                .FluidTemperature = SystemData.Temperature
                .FluidTemperatureUnits = SystemData.TemperatureUnits
            End If
            .Name = WkspGroups(GroupIndex).GroupName
        End With

        NewForm = New SystemPropertiesForm_Fathom
        Call NewForm.ShowGroupFluid(FormPipeObj)
        ReturnVal = NewForm.ShowDialog
        Call NewForm.Dispose()
        ' Any result other than Cancel is taken as accepted. The pipe's fluid data is then copied
        ' into the live group, and both grids are refreshed.
        If Not ReturnVal = DialogResult.Cancel Then
            Call WkspGroups(GroupIndex).CopyFluidDataFrom(FormPipeObj)

            GRD_Groups.set_TextMatrix(eventArgs.Row, 2, WkspGroups(GroupIndex).Fluidname)

            Call UpdateVariableProperties(GroupIndex)
        End If

        ' GRD_Fluid is resized even after Cancel.
        Call SizeGridGeneric(GRD_Fluid, 10, 0, False, False)
    End Sub
    Private Sub GRD_Groups_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_Groups.RowColChange
        Dim GroupIndex As Integer

        ' Row 0 is the header and has no group, so it is ignored.
        If GRD_Groups.Row <= 0 Then Exit Sub

        GroupIndex = CInt(GRD_Groups.get_RowData(GRD_Groups.Row))

        If GroupIndex = 0 Then Exit Sub

        ' A group with no fluid gets its property values cleared and a generic label. The fixed
        ' label column of GRD_Fluid is left in place.
        If WkspGroups(GroupIndex).FluidType > 0 Then
            Call UpdateVariableProperties(GroupIndex)
            LBL_Fluid.Text = "Fluid Properties for Group '" & GRD_Groups.get_TextMatrix(GRD_Groups.Row, 1) & "':"
        Else
            GRD_Fluid.Clear(ClearWhereSettings.flexClearScrollable, ClearWhatSettings.flexClearText)
            LBL_Fluid.Text = "Fluid Properties for Group:"
        End If
    End Sub
End Class
