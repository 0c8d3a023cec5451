' Lists the fluids held in the custom fluid database, shows the selected fluid's property data,
' and lets the user add, edit, rename, delete and graph fluids. Each LST_Fluid item carries a
' 1-based index into CustomFluidObj. Selecting an item rebuilds the shared CurrentFluidObj from
' the database through SetUpCustomFluidData, then redraws LST_Properties and the graph property
' combo. Each editing handler first re-runs the selection handler to get a fresh CurrentFluidObj,
' hands it to a dialog (CurveFitConfigurationForm for fit type 1, BayerLiquorEditForm for Bayer
' liquor), and saves it through the database routines. It then reselects or reloads the list so
' the display matches what was stored. In EXE_Mode the handlers use On Error Resume Next, so a
' failing statement is skipped instead of raised.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports DevExpress.XtraCharts
Partial Friend Class FluidEditListForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared working copy of the fluid being shown or edited. It is replaced by a new CFluid on
    ''' every selection change, at the start of an add, and after a delete, so edits made to it but
    ''' not yet saved are lost at the next selection event. It can still be Nothing before any fluid
    ''' has been selected, which is why LoadPhysicalPropertyTypes checks for that.
    ''' </summary>
    Friend CurrentFluidObj As CFluid    'Pointer back to the CFluid Object that contains the primary fluid data

    ''' <summary>
    ''' Copies the name and the six concentrations from the Bayer liquor editor into CurrentFluidObj
    ''' without touching the database; callers then save with AddCustomFluid or
    ''' ChangeCustomFluidData. A blank or whitespace-only name becomes an empty string, and any
    ''' other name is trimmed, so "  Liquor A " is stored as "Liquor A". FluidType is left alone, so
    ''' the caller must already have set it.
    ''' </summary>
    Private Sub TransferBayerData(ByVal LocalBayerLiquorEditForm As BayerLiquorEditForm)
        ' Under On Error Resume Next each statement fails on its own. The colon-joined assignments
        ' are separate statements, so if TXT_BayerTC holds text that CSingle cannot convert, only
        ' BayerTC keeps its old value and the rest are still copied. Outside EXE_Mode the
        ' conversion error goes up to the calling click handler.
        If EXE_Mode Then On Error Resume Next

        Cursor.Current = Cursors.WaitCursor

        With CurrentFluidObj
            .FluidName = IIf(String.IsNullOrWhiteSpace(LocalBayerLiquorEditForm.TXT_FluidName.Text), "", LocalBayerLiquorEditForm.TXT_FluidName.Text.Trim)
            .BayerTA = CSingle(LocalBayerLiquorEditForm.TXT_BayerTA.Text) : .BayerTC = CSingle(LocalBayerLiquorEditForm.TXT_BayerTC.Text)
            .BayerA = CSingle(LocalBayerLiquorEditForm.TXT_BayerA.Text) : .BayerCl = CSingle(LocalBayerLiquorEditForm.TXT_BayerCl.Text)
            .BayerSO4 = CSingle(LocalBayerLiquorEditForm.TXT_BayerSO4.Text) : .BayerTOC = CSingle(LocalBayerLiquorEditForm.TXT_BayerTOC.Text)
        End With
    End Sub

    ''' <summary>
    ''' Creates a new fluid. It picks a fluid type, runs the matching editor dialog, saves with
    ''' AddCustomFluid, and then adds and selects the new list item. The cursor found on entry is
    ''' put back at SkipFluid on every path except the early exit at the type prompt, which restores
    ''' it itself.
    ''' </summary>
    Private Sub BTN_AddFluid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddFluid.Click
        If EXE_Mode Then On Error Resume Next

        Dim UserResponse As DialogResult
        Dim CurrentCursor As Cursor = Cursor.Current

        Dim LocalGeneralOptionsForm As GeneralOptionsForm

        Dim LocalCurveFitConfigurationForm As CurveFitConfigurationForm

        Dim LocalBayerLiquorEditForm As BayerLiquorEditForm

        ' The user can choose Bayer liquor only in slurrymodeJalbelia. In every other mode the
        ' fluid keeps the FluidType that a freshly created CFluid starts with.
        If SlurryMode() = slurrymodeEnum.slurrymodeJalbelia Then

            Cursor.Current = Cursors.Default

            LocalGeneralOptionsForm = New GeneralOptionsForm
            With LocalGeneralOptionsForm
                .Text = "New Fluid Type"
                .ShowCancel = True
                .ShowRemember = False
                .LBL_GeneralOptions.Text = "Choose the type of fluid to add to the Fluid Database."
                ' NumOptions and the option captions must be set before ArrangeForm so the dialog
                ' lays out exactly two choices, with the standard type checked by default.
                .NumOptions = 2
                .OPT_GeneralOptions_Option0.Text = "AFT Standard Fluid Type"
                .OPT_GeneralOptions_Option1.Text = "Bayer Liquor"
                .OPT_GeneralOptions_Option0.Checked = True
                .ArrangeForm()
            End With

            UserResponse = LocalGeneralOptionsForm.ShowDialog()

            ' The saved cursor is restored here as well, because cancelling exits immediately and
            ' never reaches SkipFluid.
            Cursor.Current = CurrentCursor
            If UserResponse <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            CurrentFluidObj = Nothing
            CurrentFluidObj = New CFluid
            ' OptChosen = 1 corresponds to OPT_GeneralOptions_Option1, "Bayer Liquor". Choosing
            ' option 0 leaves the CFluid's default type, which the Select Case below then routes.
            If LocalGeneralOptionsForm.OptChosen = 1 Then
                CurrentFluidObj.FluidType = FluidTypeEnum.fluidtypeBayer
            End If

        Else
            CurrentFluidObj = Nothing
            CurrentFluidObj = New CFluid
        End If

        ' The branch is chosen from the fluid type just decided. Case 1 drives the curve-fit
        ' editor and Case 5 drives the Bayer liquor editor; any other type falls through, and
        ' nothing is added.
        Select Case CurrentFluidObj.FluidType

            Case 1

                Cursor.Current = Cursors.WaitCursor
                ' The fit-type-1 path rebuilds CurrentFluidObj once more, so the editor always
                ' starts from a blank CFluid whichever branch above ran.
                CurrentFluidObj = Nothing
                CurrentFluidObj = New CFluid

                LocalCurveFitConfigurationForm = New CurveFitConfigurationForm
                ' False here and True in BTN_ChangeFluidConstants_Click is the only difference
                ' between opening the same dialog for a new fluid and for an existing one.
                LocalCurveFitConfigurationForm.ShowFluidPropertyData(Me, CurrentFluidObj, False)

                UserResponse = LocalCurveFitConfigurationForm.ShowDialog(Me)
                Me.BringToFront()

                ' On cancel the dialog is disposed and control jumps to SkipFluid. Nothing is
                ' saved and the list is unchanged, while CurrentFluidObj stays the blank CFluid
                ' created above.
                If UserResponse <> Windows.Forms.DialogResult.OK Then
                    Cursor.Current = Cursors.Default

                    DisposeControls(LocalCurveFitConfigurationForm)
                    GoTo SkipFluid
                End If

                ' This transfer must come before AddCustomFluid. It fills CurrentFluidObj from the
                ' dialog, and AddCustomFluid stores whatever CurrentFluidObj holds at that moment.
                Call LocalCurveFitConfigurationForm.XferFluidDataFromForm(Me)

                Call AddCustomFluid(CurrentFluidObj)

                ' Item values are used as indexes into CustomFluidObj, so the new item is tagged
                ' with NumCustomFluids as the index of the fluid just added. Setting SelectedIndex
                ' to -1 first guarantees that the following assignment changes the index. That
                ' change raises LST_Fluid_SelectedIndexChanged, which reloads the fluid from the
                ' database and redraws its properties.
                LST_Fluid.AFTListAdd(CurrentFluidObj.FluidName, NumCustomFluids)
                LST_Fluid.SelectedIndex = -1
                LST_Fluid.SelectedIndex = Find_ListBox_ListIndex(LST_Fluid, CurrentFluidObj.FluidName)

                Cursor.Current = Cursors.Default

                DisposeControls(LocalCurveFitConfigurationForm)
            ' Unlike Case 1, this path does not recreate CurrentFluidObj, because the FluidType
            ' set at the type prompt must survive; TransferBayerData does not set it.
            Case 5

                LocalBayerLiquorEditForm = New BayerLiquorEditForm
                With LocalBayerLiquorEditForm
                    .ShowNewFluid()
                    UserResponse = .ShowDialog()
                End With

                ' On cancel the half-prepared object is replaced with a blank CFluid, so the Bayer
                ' type chosen at the prompt does not linger in the shared field.
                If UserResponse <> Windows.Forms.DialogResult.OK Then
                    CurrentFluidObj = Nothing
                    CurrentFluidObj = New CFluid
                Else

                    ' The same three steps as the standard path: copy dialog values into
                    ' CurrentFluidObj, store it, then add and select the list item so the
                    ' selection handler reloads it from the database.
                    TransferBayerData(LocalBayerLiquorEditForm)

                    Call AddCustomFluid(CurrentFluidObj)

                    LST_Fluid.AFTListAdd(CurrentFluidObj.FluidName, NumCustomFluids)
                    LST_Fluid.SelectedIndex = -1
                    LST_Fluid.SelectedIndex = Find_ListBox_ListIndex(LST_Fluid, CurrentFluidObj.FluidName)

                End If
        End Select
SkipFluid: 'Fluid not defined, User chose not to define it
        Cursor.Current = CurrentCursor
    End Sub

    ''' <summary>
    ''' Edits the constants of the selected fluid. It reloads a fresh CurrentFluidObj, opens the
    ''' editor that matches its FluidType, and on OK writes the changes with ChangeCustomFluidData
    ''' into the database numbered by the fluid's DBSourceNum. Afterwards the selection handler runs
    ''' again so the display reflects what is stored, whether the user saved or cancelled.
    ''' </summary>
    Private Sub BTN_ChangeFluidConstants_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeFluidConstants.Click
        If EXE_Mode Then On Error Resume Next

        Dim BayerNumFromUserDatFile As Integer
        Dim UserResponse As System.Windows.Forms.DialogResult
        Dim FluidIndex As Integer
        Dim StrUserName As String

        Dim LocalBayerLiquorEditForm As BayerLiquorEditForm

        Dim LocalCurveFitConfigurationForm As CurveFitConfigurationForm

        Dim ErrorString As New System.Text.StringBuilder 'used to create error messages

        ' SelectedIndex < 0 means nothing is selected. The message is shown and control jumps to
        ' skip, which only moves focus to BTN_Close.
        If LST_Fluid.SelectedIndex < 0 Then
            Call ShowMessage("No Fluid is currently selected.", 0, 48, Me)
            GoTo skip
        End If

        ' The read-only check applies only in EXE_Mode. Outside EXE_Mode, where F10 toggles this
        ' button in FluidEditListForm_KeyDown, a read-only fluid's constants can be opened and
        ' saved. SelectedItem.Value is the 1-based CustomFluidObj index stored by
        ' Load_User_Fluids.
        If CustomFluidObj(LST_Fluid.SelectedItem.Value).FluidReadOnly = True And EXE_Mode Then
            Call ShowMessage("Data for this fluid cannot be changed because it is " & "in a read-only file.", 0, 48, Me)
            GoTo skip
        End If

        ' Re-running the selection handler replaces CurrentFluidObj with a copy freshly read from
        ' the database, so the editor never starts from leftovers of an earlier cancelled edit.
        LST_Fluid_SelectedIndexChanged(LST_Fluid, New System.EventArgs())
        ' The name is captured before the dialog opens. ChangeCustomFluidData then receives the
        ' listed name as it stood, even though the Bayer editor can change
        ' CurrentFluidObj.FluidName through TransferBayerData.
        StrUserName = LST_Fluid.Text

        Select Case CurrentFluidObj.FluidType
            Case 5
                LocalBayerLiquorEditForm = New BayerLiquorEditForm
                LocalBayerLiquorEditForm.ShowEditFluid(CurrentFluidObj)
                UserResponse = LocalBayerLiquorEditForm.ShowDialog()

                If UserResponse = System.Windows.Forms.DialogResult.OK Then
                    TransferBayerData(LocalBayerLiquorEditForm)
                    ' DBSourceNum of the selected CustomFluidObj entry tells ChangeCustomFluidData
                    ' which database file holds the record.
                    BayerNumFromUserDatFile = (CustomFluidObj(LST_Fluid.SelectedItem.Value)).DBSourceNum
                    Call ChangeCustomFluidData(BayerNumFromUserDatFile, CurrentFluidObj, StrUserName)
                End If

                ' Runs whether the dialog returned OK or not. On cancel it discards the dialog's
                ' effect on CurrentFluidObj by reloading it; on OK it redisplays the saved data.
                Call LST_Fluid_SelectedIndexChanged(LST_Fluid, New System.EventArgs()) 'Don't listen to VB - it MIGHT fire!

            Case 1

                ' Fluids with any property at fit type 1 must be converted before this editor
                ' opens. If the user declines, the handler returns at once with nothing changed.
                ' If the user agrees, DeleteAwkData changes only the in-memory copy, so cancelling
                ' the editor afterwards still leaves the database untouched because the reload
                ' below replaces that copy.
                If FluidHasAwkData() Then
                    ErrorString.Append("The fluid data you want to change has content that is no longer supported in ").Append(AFTAppName).Append(".")
                    ErrorString.Append(" This applies to the ability to specify fluid data as a General Equation. Now only polynomial based data is accepted.")
                    ErrorString.Append(" If you proceed with changing this fluid data, the unsupported data will be deleted. Do you want to continue?")
                    ' MessageBoxDefaultButton.Button1 makes Yes the default answer for this
                    ' prompt, unlike the delete prompt, which defaults to No.
                    UserResponse = ShowMessage(ErrorString.ToString, 4, 48, Me, , MessageBoxDefaultButton.Button1)

                    If UserResponse = DialogResult.Yes Then
                        DeleteAwkData()

                    Else
                        Exit Sub
                    End If
                End If

                Cursor.Current = Cursors.WaitCursor
                LocalCurveFitConfigurationForm = New CurveFitConfigurationForm
                ' True tells the shared curve-fit dialog it is editing an existing fluid, as
                ' opposed to the False passed when adding.
                LocalCurveFitConfigurationForm.ShowFluidPropertyData(Me, CurrentFluidObj, True)
                UserResponse = LocalCurveFitConfigurationForm.ShowDialog(Me)
                Me.BringToFront()
                If UserResponse = Windows.Forms.DialogResult.OK Then
                    Call LocalCurveFitConfigurationForm.XferFluidDataFromForm(Me)
                    ' FluidIndex is the CustomFluidObj index of the selected row. Its DBSourceNum
                    ' picks the database file, in the same way as the Bayer branch.
                    FluidIndex = LST_Fluid.SelectedItem.Value
                    BayerNumFromUserDatFile = CustomFluidObj(FluidIndex).DBSourceNum
                    Call ChangeCustomFluidData(BayerNumFromUserDatFile, CurrentFluidObj, StrUserName)
                End If
                Call LST_Fluid_SelectedIndexChanged(LST_Fluid, New System.EventArgs()) 'Don't listen to VB - it MIGHT fire!
                DisposeControls(LocalCurveFitConfigurationForm)
        End Select

        ' Only the normal path resets the cursor here. Paths that jump to skip never set the wait
        ' cursor, so they do not need it.
        Cursor.Current = Cursors.Default
skip: 'The fluid data was not changed
        ' Focus goes to BTN_Close only if it is both enabled and visible, since Focus on an
        ' unavailable control would do nothing useful.
        With BTN_Close
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Renames the selected fluid. The guards run in this order: no selection, read-only, dialog
    ''' cancelled, name unchanged, name already used, name blank. Only a name passing all of them is
    ''' written with ChngCstmFluidName, after which the list is rebuilt and the renamed entry
    ''' reselected.
    ''' </summary>
    Private Sub BTN_ChangeFluidName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeFluidName.Click
        If EXE_Mode Then On Error Resume Next

        Dim Result As DialogResult
        Dim OldFluidName As String
        Dim FluidDBIndex As Integer
        Dim CurrentFluidDBIndex As Integer
        Dim LocalNameForm As NameForm

        If LST_Fluid.SelectedIndex < 0 Then
            Call ShowMessage("No Fluid is currently selected.", 0, 48, Me)
            GoTo skip
        End If

        ' Unlike the constants editor, this read-only check applies whatever EXE_Mode is.
        If CustomFluidObj(LST_Fluid.SelectedItem.Value).FluidReadOnly = True Then
            Call ShowMessage("Data for this fluid cannot be changed because it is in a read-only file.", 0, 48, Me)
            GoTo skip
        End If

        ' Reloads CurrentFluidObj for the selected fluid so that the FluidName assignment below
        ' updates the right object.
        Call LST_Fluid_SelectedIndexChanged(LST_Fluid, New System.EventArgs())
        LocalNameForm = New NameForm
        With LocalNameForm
            .Text = "Custom Fluid Name"
            .TXT_Name.Text = LST_Fluid.Text
            Result = .ShowDialog()
            If Result <> System.Windows.Forms.DialogResult.OK Then GoTo skip
            Cursor.Current = Cursors.WaitCursor
            If .TXT_Name.Text = LST_Fluid.Text Then GoTo skip
            ' GetCustomFluidIndex returning above zero means some fluid already has that name.
            ' Indexes are 1-based, so for example 3 blocks the rename, while 0 lets it continue.
            If GetCustomFluidIndex(.TXT_Name.Text) > 0 Then
                Call ShowMessage("That name is already being used for a fluid.", 0, 48, Me)
                Cursor.Current = Cursors.Default
                GoTo skip
            End If
            ' This blank test comes after the duplicate test, and a whitespace-only name is
            ' dropped without any message.
            If String.IsNullOrWhiteSpace(.TXT_Name.Text) Then GoTo skip

            ' The old name and the DBSourceNum are read from the CustomFluidObj entry behind the
            ' selected row, so the database record is located by its stored name rather than by
            ' the dialog text.
            OldFluidName = CustomFluidObj(LST_Fluid.SelectedItem.Value).FluidName
            CurrentFluidDBIndex = CustomFluidObj(LST_Fluid.SelectedItem.Value).DBSourceNum
            Call ChngCstmFluidName(CurrentFluidDBIndex, OldFluidName, .TXT_Name.Text, FluidDBIndex)
            ' The in-memory name is updated so that the reselect after Load_User_Fluids finds the
            ' new name. Setting SelectedIndex to that row raises the selection handler, which
            ' reloads the fluid under its new name.
            CurrentFluidObj.FluidName = .TXT_Name.Text
            Call Load_User_Fluids()
            LST_Fluid.SelectedIndex = Find_ListBox_ListIndex(LST_Fluid, CurrentFluidObj.FluidName)
            Cursor.Current = Cursors.Default
        End With
skip: 'The fluid name was not changed
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click
    End Sub

    ''' <summary>
    ''' Deletes the selected fluid from its database after confirmation, then clears the shared
    ''' fluid, rebuilds LST_Fluid and empties the properties list. Read-only fluids are refused in
    ''' every mode.
    ''' </summary>
    Private Sub BTN_DeleteFluid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteFluid.Click
        If EXE_Mode Then On Error Resume Next

        Dim UserResponse As System.Windows.Forms.DialogResult
        Dim ErrorString As String
        Dim DBNumFromUserDatFile As Integer
        Dim MsgString As New System.Text.StringBuilder 'used to create a message

        If LST_Fluid.SelectedIndex < 0 Then
            Call ShowMessage("No Fluid is currently selected.", 0, 48, Me)
            GoTo skip
        End If
        If CustomFluidObj(LST_Fluid.SelectedItem.Value).FluidReadOnly = True Then
            Call ShowMessage("This fluid cannot be deleted because it is in a read-only file.", 0, 48, Me)
            GoTo skip
        End If

        MsgString.Append("Deleting Fluid '").Append(LST_Fluid.Text).Append("' will remove all data for this fluid from the user data file. Are sure you want to delete this fluid?")
        ErrorString = MsgString.ToString
        ' Button2 makes No the default, so pressing Enter on the prompt does not delete.
        UserResponse = ShowMessage(ErrorString, 4, 48, Me, , MessageBoxDefaultButton.Button2)
        ' Any answer other than No proceeds. On No, focus moves to BTN_Close before leaving.
        If UserResponse = System.Windows.Forms.DialogResult.No Then
            With BTN_Close
                If .Enabled And .Visible Then .Focus()
            End With
            GoTo skip
        End If

        Cursor.Current = Cursors.WaitCursor
        DBNumFromUserDatFile = (CustomFluidObj(LST_Fluid.SelectedItem.Value)).DBSourceNum
        ' The extra parentheses around DBNumFromUserDatFile make Visual Basic pass a temporary
        ' copy, so DelCstmFluid cannot change the local variable even if its parameter is ByRef.
        Call DelCstmFluid((DBNumFromUserDatFile), LST_Fluid.Text)
        ' The deleted fluid must not stay in CurrentFluidObj, so it is replaced with a blank
        ' CFluid before the list is rebuilt.
        CurrentFluidObj = Nothing
        CurrentFluidObj = New CFluid
        Call Load_User_Fluids()
        ' BindStart followed directly by BindEnd, with no items added, leaves LST_Properties
        ' empty, since no row is selected after the rebuild.
        LST_Properties.BindStart()
        LST_Properties.BindEnd()
        Cursor.Current = Cursors.Default
skip: 'The fluid was not deleted
    End Sub

    ''' <summary>
    ''' Plots one property of the selected fluid over MinTemp to MaxTemp in a QuickGraphForm. The
    ''' property comes from CMB_GraphPropertyTypes. For the fluid's fit type, the labels are filled
    ''' with the equation and constants, and either Factor is loaded with the constants or the raw
    ''' data set is chosen for interpolation. The range is then sampled in MaxDataPointsInTables
    ''' steps. The graph is shown only if no sample returns the failure value below -9999.
    ''' </summary>
    Private Sub BTN_Graph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Graph.Click

        If EXE_Mode Then On Error Resume Next

        ' Factor holds up to five constants, a to e, for GetCstmFluidProp. Elements that are not
        ' loaded stay 0; for example the viscosity Function case fills only 0 to 3, so Factor(4)
        ' stays 0.
        Dim Factor() As Single = New Single(4) {}

        Dim StrCurvFitType As Integer
        Dim UserPropertySel As Integer
        Dim InterpPropIndex As Integer
        Dim InterpDataSet As CRawDataSet
        Dim ValueForProperty As Single
        Dim TempValue, TempStep As Single
        Dim FluidName As String
        Dim NcurveFitCons As Integer

        Dim YAxisLabel As String
        Dim XAxisLabel, XAxisUnits As String
        Dim StrTempUnits As String

        'The following variables are used as part of the graphing feature of this code
        Dim GraphForm As QuickGraphForm
        Dim CrveDatSeries As Series
        Dim CrveDataPoint As SeriesPoint

        If LST_Fluid.SelectedIndex < 0 Then
            Call ShowMessage("No Fluid is currently selected.", 0, 48, Me)
            Exit Sub
        End If
        ' The value is the PropIndex that LoadPhysicalPropertyTypes stored with the combo item, so
        ' it can be compared directly with the PT_ property codes.
        UserPropertySel = CMB_GraphPropertyTypes.AFTListSelectedValue
        GraphForm = New QuickGraphForm
        With GraphForm

            ' The selection handler reloads CurrentFluidObj and also rebuilds the property combo,
            ' which is why UserPropertySel is read before this call.
            LST_Fluid_SelectedIndexChanged(LST_Fluid, New System.EventArgs()) 'Sets CurrentFluidObj.xx to values for selected fluid
            .LBL_Text_0.Text = CurrentFluidObj.FluidName

            .GRA_Curve.SetDefaultStyle(True)
            .GRA_Curve.Series.Clear()

            ' StrCurvFitType starts at 0. If the selected property matches no case below, the
            ' sampling loop passes 0 to GetCstmFluidProp with an all-zero Factor.
            StrCurvFitType = 0
            ' The X axis caption is the independent variable's text plus units. Temperature uses
            ' the fluid's TemperatureUnits, and the two percent types use (%). StrTempUnits is the
            ' short form of the variable, used inside the equation text.
            XAxisLabel = FluidIndVarText(CurrentFluidObj.IndependentVariableType)
            StrTempUnits = FluidIndVarText(CurrentFluidObj.IndependentVariableType, , 1)
            Select Case CurrentFluidObj.IndependentVariableType
                Case 0 'Temperature
                    XAxisLabel = XAxisLabel & " " & "(" & CurrentFluidObj.TemperatureUnits & ")"
                Case 1 'Weight Percent
                    XAxisLabel = XAxisLabel & " " & "(%)"
                Case 2 'Volume Percent
                    XAxisLabel = XAxisLabel & " " & "(%)"
            End Select
            YAxisLabel = ""
            XAxisUnits = ""
            ' Each property case follows the same pattern: a caption in LBL_Text_1, the equation
            ' in LBL_Text_2, one constant per label after that, and either Factor or InterpDataSet
            ' for the sampling loop. It also sets YAxisLabel and copies the fit type into
            ' StrCurvFitType, which is what later decides how values are computed.
            Select Case UserPropertySel
                Case PT_Density
                    Select Case CurrentFluidObj.DensityCurveFitType
                        Case -3 'Polynomial
                            .LBL_Text_1.Text = "Polynomial, Rho (" & CurrentFluidObj.DensityUnits & ") vs. " & XAxisLabel
                            .LBL_Text_2.Text = "Rho(" & StrTempUnits & ") = a + b" & StrTempUnits & " + c" & StrTempUnits & "^2 + d" & StrTempUnits & "^3 + e" & StrTempUnits & "^4"
                            .LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.DensityConstant(0))
                            .LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.DensityConstant(1))
                            .LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.DensityConstant(2))
                            .LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.DensityConstant(3))
                            .LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.DensityConstant(4))
                            For NcurveFitCons = 0 To 4
                                Factor(NcurveFitCons) = CurrentFluidObj.DensityConstant(NcurveFitCons)
                            Next NcurveFitCons
                        Case 2 'X-Y Data
                            .LBL_Text_1.Text = "X-Y Interpolated Data, Rho (" & CurrentFluidObj.DensityUnits & ") vs. " & XAxisLabel
                            InterpDataSet = CurrentFluidObj.RawDataSet
                            ' For X-Y data, the column looked up in RawDataSet is the property
                            ' code plus one. The same offset is used in every property case below.
                            InterpPropIndex = UserPropertySel + 1
                        Case Else
                    End Select
                    YAxisLabel = "Rho (" & CurrentFluidObj.DensityUnits & ")"
                    StrCurvFitType = CurrentFluidObj.DensityCurveFitType
                Case PT_Viscosity
                    Select Case CurrentFluidObj.ViscosityCurveFitType
                        Case -3 'Polynomial
                            .LBL_Text_1.Text = "Polynomial, Mu (" & CurrentFluidObj.ViscosityUnits & ") vs. " & XAxisLabel
                            .LBL_Text_2.Text = "Mu(" & StrTempUnits & ") = a + b" & StrTempUnits & " + c" & StrTempUnits & "^2 + d" & StrTempUnits & "^3 + e" & StrTempUnits & "^4"
                            .LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.ViscosityConstant(0))
                            .LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.ViscosityConstant(1))
                            .LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.ViscosityConstant(2))
                            .LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.ViscosityConstant(3))
                            .LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.ViscosityConstant(4))
                            For NcurveFitCons = 0 To 4
                                Factor(NcurveFitCons) = CurrentFluidObj.ViscosityConstant(NcurveFitCons)
                            Next NcurveFitCons
                        Case 2 'X-Y Data
                            .LBL_Text_1.Text = "X-Y Interpolated Data, Mu (" & CurrentFluidObj.ViscosityUnits & ") vs. " & XAxisLabel
                            InterpDataSet = CurrentFluidObj.RawDataSet
                            InterpPropIndex = UserPropertySel + 1
                        ' The viscosity Function form has four constants, a to d, so only four
                        ' labels are filled and LBL_Text_7 keeps its default text.
                        Case -6 'Function
                            .LBL_Text_1.Text = "Function, Mu (" & CurrentFluidObj.ViscosityUnits & ") vs. " & XAxisLabel
                            .LBL_Text_2.Text = "Mu(" & StrTempUnits & ") = 10^(a + b /" & StrTempUnits & " + c *" & StrTempUnits & " + d" & StrTempUnits & "^2)"
                            .LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.ViscosityConstant(0))
                            .LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.ViscosityConstant(1))
                            .LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.ViscosityConstant(2))
                            .LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.ViscosityConstant(3))
                            For NcurveFitCons = 0 To 3
                                Factor(NcurveFitCons) = CurrentFluidObj.ViscosityConstant(NcurveFitCons)
                            Next NcurveFitCons
                        Case Else
                    End Select
                    YAxisLabel = "Mu (" & CurrentFluidObj.ViscosityUnits & ")"
                    StrCurvFitType = CurrentFluidObj.ViscosityCurveFitType
                Case PT_SpecificHeat
                    Select Case CurrentFluidObj.SpecificHeatCurveFitType
                        Case -3 'Polynomial
                            .LBL_Text_1.Text = "Polynomial, Cp (" & CurrentFluidObj.SpecificHeatUnits & ") vs. " & XAxisLabel
                            .LBL_Text_2.Text = "Cp(" & StrTempUnits & ") = a + b" & StrTempUnits & " + c" & StrTempUnits & "^2 + d" & StrTempUnits & "^3 + e" & StrTempUnits & "^4"
                            .LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(0))
                            .LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(1))
                            .LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(2))
                            .LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(3))
                            .LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(4))
                            For NcurveFitCons = 0 To 4
                                Factor(NcurveFitCons) = CurrentFluidObj.SpecificHeatConstant(NcurveFitCons)
                            Next NcurveFitCons
                        Case 2 'X-Y Data
                            .LBL_Text_1.Text = "X-Y Interpolated Data, Cp (" & CurrentFluidObj.SpecificHeatUnits & ") vs. " & XAxisLabel
                            InterpDataSet = CurrentFluidObj.RawDataSet
                            InterpPropIndex = UserPropertySel + 1
                        Case Else
                    End Select
                    YAxisLabel = "Cp (" & CurrentFluidObj.SpecificHeatUnits & ")"
                    StrCurvFitType = CurrentFluidObj.SpecificHeatCurveFitType
                Case PT_ThermalConductivity
                    Select Case CurrentFluidObj.ThermalConductivityCurveFitType
                        Case -3 'Polynomial
                            .LBL_Text_1.Text = "Polynomial, kt (" & CurrentFluidObj.ThermalConductivityUnits & ") vs. " & XAxisLabel
                            .LBL_Text_2.Text = "kt(" & StrTempUnits & ") = a + b" & StrTempUnits & " + c" & StrTempUnits & "^2 + d" & StrTempUnits & "^3 + e" & StrTempUnits & "^4"
                            .LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(0))
                            .LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(1))
                            .LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(2))
                            .LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(3))
                            .LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(4))
                            For NcurveFitCons = 0 To 4
                                Factor(NcurveFitCons) = CurrentFluidObj.ThermalConductivityConstant(NcurveFitCons)
                            Next NcurveFitCons
                        Case 2 'X-Y Data
                            .LBL_Text_1.Text = "X-Y Interpolated Data, kt (" & CurrentFluidObj.ThermalConductivityUnits & ") vs. " & XAxisLabel
                            InterpDataSet = CurrentFluidObj.RawDataSet
                            InterpPropIndex = UserPropertySel + 1
                        Case Else
                    End Select
                    YAxisLabel = "kt (" & CurrentFluidObj.ThermalConductivityUnits & ")"
                    StrCurvFitType = CurrentFluidObj.ThermalConductivityCurveFitType
                Case PT_VaporPressure
                    Select Case CurrentFluidObj.VaporPressureCurveFitType
                        Case -3 'Polynomial
                            .LBL_Text_1.Text = "Polynomial, Pv (" & CurrentFluidObj.VaporPressureUnits & ") vs. " & XAxisLabel
                            .LBL_Text_2.Text = "Pv(" & StrTempUnits & ") = a + b" & StrTempUnits & " + c" & StrTempUnits & "^2 + d" & StrTempUnits & "^3 + e" & StrTempUnits & "^4"
                            .LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.VaporPressureConstant(0))
                            .LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.VaporPressureConstant(1))
                            .LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.VaporPressureConstant(2))
                            .LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.VaporPressureConstant(3))
                            .LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.VaporPressureConstant(4))
                            For NcurveFitCons = 0 To 4
                                Factor(NcurveFitCons) = CurrentFluidObj.VaporPressureConstant(NcurveFitCons)
                            Next NcurveFitCons
                        Case 2 'X-Y Data
                            .LBL_Text_1.Text = "X-Y Interpolated Data, Pv (" & CurrentFluidObj.VaporPressureUnits & ") vs. " & XAxisLabel
                            InterpDataSet = CurrentFluidObj.RawDataSet
                            InterpPropIndex = UserPropertySel + 1
                        ' The vapor pressure Function form has five constants, including a
                        ' natural-log term, and all five are loaded into Factor.
                        Case -5 'Function
                            .LBL_Text_1.Text = "Function, Pv (" & CurrentFluidObj.VaporPressureUnits & ") vs. " & XAxisLabel
                            .LBL_Text_2.Text = "Pv(" & StrTempUnits & ") = 10^(a + b /" & StrTempUnits & " + c * LN(" & StrTempUnits & ") + d" & StrTempUnits & " + e" & StrTempUnits & "^2)"
                            .LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.VaporPressureConstant(0))
                            .LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.VaporPressureConstant(1))
                            .LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.VaporPressureConstant(2))
                            .LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.VaporPressureConstant(3))
                            .LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.VaporPressureConstant(4))
                            For NcurveFitCons = 0 To 4
                                Factor(NcurveFitCons) = CurrentFluidObj.VaporPressureConstant(NcurveFitCons)
                            Next NcurveFitCons
                        Case Else
                    End Select
                    YAxisLabel = "Pv (" & CurrentFluidObj.VaporPressureUnits & ")"
                    StrCurvFitType = CurrentFluidObj.VaporPressureCurveFitType
                Case PT_BulkModulus
                    Select Case CurrentFluidObj.BulkModulusCurveFitType
                        Case -3 'Polynomial
                            .LBL_Text_1.Text = "Polynomial, K (" & CurrentFluidObj.BulkModulusUnits & ") vs. " & XAxisLabel
                            .LBL_Text_2.Text = "K(" & StrTempUnits & ") = a + b" & StrTempUnits & " + c" & StrTempUnits & "^2 + d" & StrTempUnits & "^3 + e" & StrTempUnits & "^4"
                            .LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.BulkModulusConstant(0))
                            .LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.BulkModulusConstant(1))
                            .LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.BulkModulusConstant(2))
                            .LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.BulkModulusConstant(3))
                            .LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.BulkModulusConstant(4))
                            For NcurveFitCons = 0 To 4
                                Factor(NcurveFitCons) = CurrentFluidObj.BulkModulusConstant(NcurveFitCons)
                            Next NcurveFitCons
                        Case 2 'X-Y Data
                            .LBL_Text_1.Text = "X-Y Interpolated Data, K (" & CurrentFluidObj.BulkModulusUnits & ") vs. " & XAxisLabel
                            InterpDataSet = CurrentFluidObj.RawDataSet
                            InterpPropIndex = UserPropertySel + 1
                        Case Else
                    End Select
                    YAxisLabel = "K (" & CurrentFluidObj.BulkModulusUnits & ")"
                    StrCurvFitType = CurrentFluidObj.BulkModulusCurveFitType
                Case PT_RigidityCoef 'Young's Modulus (aka Rigidity Coefficient (Rc))
                    Select Case CurrentFluidObj.RigidityCoefCurveFitType
                        Case -3 'Polynomial
                            .LBL_Text_1.Text = "Polynomial, Rc (" & CurrentFluidObj.RigidityCoefUnits & ") vs. " & XAxisLabel  'Rc = YoungsModulus
                            .LBL_Text_2.Text = "Rc(" & StrTempUnits & ") = a + b" & StrTempUnits & " + c" & StrTempUnits & "^2 + d" & StrTempUnits & "^3 + e" & StrTempUnits & "^4"
                            .LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(0))
                            .LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(1))
                            .LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(2))
                            .LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(3))
                            .LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(4))
                            For NcurveFitCons = 0 To 4
                                Factor(NcurveFitCons) = CurrentFluidObj.RigidityCoefConstant(NcurveFitCons)
                            Next NcurveFitCons
                        Case 2 'X-Y Data
                            .LBL_Text_1.Text = "X-Y Interpolated Data, Rc (" & CurrentFluidObj.RigidityCoefUnits & ") vs. " & XAxisLabel
                            InterpDataSet = CurrentFluidObj.RawDataSet
                            InterpPropIndex = UserPropertySel + 1
                        Case Else
                    End Select
                    YAxisLabel = "Rig. Coef. (" & CurrentFluidObj.RigidityCoefUnits & ")"
                    StrCurvFitType = CurrentFluidObj.RigidityCoefCurveFitType
                Case PT_YieldStress
                    Select Case CurrentFluidObj.YieldStressCurveFitType
                        Case -3 'Polynomial
                            .LBL_Text_1.Text = "Polynomial, YS (" & CurrentFluidObj.YieldStressUnits & ") vs. " & XAxisLabel
                            .LBL_Text_2.Text = "YS(" & StrTempUnits & ") = a + b" & StrTempUnits & " + c" & StrTempUnits & "^2 + d" & StrTempUnits & "^3 + e" & StrTempUnits & "^4"
                            .LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.YieldStressConstant(0))
                            .LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.YieldStressConstant(1))
                            .LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.YieldStressConstant(2))
                            .LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.YieldStressConstant(3))
                            .LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.YieldStressConstant(4))
                            For NcurveFitCons = 0 To 4
                                Factor(NcurveFitCons) = CurrentFluidObj.YieldStressConstant(NcurveFitCons)
                            Next NcurveFitCons
                        Case 2 'X-Y Data
                            .LBL_Text_1.Text = "X-Y Interpolated Data, YS (" & CurrentFluidObj.YieldStressUnits & ") vs. " & XAxisLabel
                            InterpDataSet = CurrentFluidObj.RawDataSet
                            InterpPropIndex = UserPropertySel + 1
                        Case Else
                    End Select
                    YAxisLabel = "Yld Stress (" & CurrentFluidObj.YieldStressUnits & ")"
                    StrCurvFitType = CurrentFluidObj.YieldStressCurveFitType
            End Select

            With .GRA_Curve
                ' The X title is the label built above. The range always comes from MinTemp and
                ' MaxTemp, whatever the independent variable type.
                XAxisUnits = XAxisLabel  'what is displayed on the screen
                Dim Min, Max As Single
                Max = CurrentFluidObj.MaxTemp
                Min = CurrentFluidObj.MinTemp
                ' Dividing slightly less than the full span keeps accumulated Single rounding from
                ' stepping past Max and dropping the last sample. For example, with Min 0, Max 100
                ' and 50 points, the step is about 1.99999998 and the loop samples 51 points from
                ' 0 up to just under 100.
                TempStep = (Max - Min - 1.0E-06) / COMPDATA.GeneralPref.MaxDataPointsInTables
                .AxisX.WholeRange.SetMinMaxValues(Min, Max)
                CrveDatSeries = New Series("Curve Fit", ViewType.Line)
                For TempValue = Min To Max Step TempStep
                    ' Interpolated data and the two function forms use their own evaluators.
                    ' Everything else, including polynomials, goes through GetCstmFluidProp with
                    ' the constants held in Factor.
                    Select Case StrCurvFitType
                        Case CT_Interp_XY
                            ValueForProperty = InterpDataSet.GetInterpolatedValue(TempValue, InterpPropIndex, True, False, 0)
                        Case CT_VP_Math
                            ValueForProperty = CurrentFluidObj.GetVaporPressureValue(TempValue)
                        Case CT_Viscosity_Math
                            ValueForProperty = CurrentFluidObj.GetViscosityValue(TempValue, True)
                        Case Else
                            ValueForProperty = GetCstmFluidProp(StrCurvFitType, TempValue, Factor, FluidName)
                    End Select
                    ' A value below -9999 is treated as an evaluation failure. Sampling stops at
                    ' the first one, and the check after the loop then closes the form without
                    ' plotting any of the points gathered so far.
                    If ValueForProperty < -9999.0# Then Exit For
                    CrveDataPoint = New SeriesPoint(TempValue, ValueForProperty)
                    CrveDatSeries.Points.Add(CrveDataPoint)
                Next TempValue
                ' Reached with the last sampled value. The series is added and styled only when
                ' that value is above -9999. The curve is drawn in dark blue, two pixels thick,
                ' without markers.
                If ValueForProperty > -9999.0# Then
                    .Series.Add(CrveDatSeries)
                    GraphForm.GRA_Curve.SetDefaultStyle(True)
                    GraphForm.GRA_Curve(0).MarkerVisibility = DevExpress.Utils.DefaultBoolean.False
                    GraphForm.GRA_Curve(0).LineStyle.Thickness = 2
                    GraphForm.GRA_Curve(0).Color = Color.DarkBlue
                    .AxisX.Title.Text = XAxisUnits
                    .AxisY.Title.Text = YAxisLabel
                    GraphForm.ShowDialog()
                Else
                    GraphForm.Close()
                End If
            End With

        End With
    End Sub    'BTN_Graph_Click

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        Call Get_Help(517)
    End Sub
    ''' <summary>
    ''' Rebuilds the fluid list when the include box is toggled, so fluids whose database source
    ''' type is 1 appear or disappear. CurrentFluidObj is not reloaded here.
    ''' </summary>
    Private Sub CHK_Include_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_Include.CheckedChanged

        Cursor.Current = Cursors.WaitCursor
        Call Load_User_Fluids()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub CHK_Include_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_Include.CheckStateChanged
    End Sub
    ''' <summary>
    ''' Fills CMB_GraphPropertyTypes with the properties of CurrentFluidObj that can be graphed:
    ''' those fitted as polynomials and in use, excluding property indexes 8 and 9. Each item's
    ''' value is its property index, which BTN_Graph_Click reads back. The previous choice is kept
    ''' by its text where that property is still offered.
    ''' </summary>
    Private Sub LoadPhysicalPropertyTypes()

        'Add list of physical properties to CMB for graphing
        If CurrentFluidObj Is Nothing Then Exit Sub
        Dim PropIndex As Integer
        Dim Resp As Boolean
        Dim CurrentProp As String

        With CMB_GraphPropertyTypes
            ' The current text is saved before BindStart, because rebuilding the list loses the
            ' selection.
            CurrentProp = .Text
            .BindStart()
            For PropIndex = 0 To CFluid.NumFluidPhysProp - 1 ' = 0 To 9 ' Density, Viscosity, etc.
                If CurrentFluidObj.PhysicalPropertyIsPolynomial(PropIndex) And _
                CurrentFluidObj.PhysicalPropertyIsUsed(PropIndex) And PropIndex <> 8 And PropIndex <> 9 Then
                    .AFTListAdd(GetFluidPropertyText(PropIndex, False), PropIndex)
                End If
            Next PropIndex
            .BindEnd()
            ' If the rebuilt list has items but no selection, list position PT_Density is selected
            ' first. The old choice is then restored by text when there was one. If that text is
            ' no longer in the list, the PT_Density position stays selected.
            If .AFTList.Count > 0 And .SelectedIndex < 0 Then
                .SelectedIndex = PT_Density
                If CurrentProp <> vbNullString Then Resp = Change_ComboBox_ListIndex(CMB_GraphPropertyTypes, CurrentProp, False, False, False)
            End If
        End With

    End Sub    'LoadPhysicalPropertyTypes
    Friend Sub TransferEditedFluidDataUsingOldMethod()
    End Sub
    ''' <summary>
    ''' Ctrl+K is ignored. F10 toggles the constants button only outside EXE_Mode, and F1 opens help
    ''' as if BTN_Help were clicked.
    ''' </summary>
    Private Sub FluidEditListForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Windows.Forms.Keys.Control And eventArgs.KeyCode = Windows.Forms.Keys.K Then Exit Sub

        If (KeyCode = System.Windows.Forms.Keys.F10) And (Not EXE_Mode) Then 'Implies that this is Fathom
            BTN_ChangeFluidConstants.Enabled = Not BTN_ChangeFluidConstants.Enabled 'Toggles edit/view mode
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then 'F1 (Help)
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If

    End Sub
    ''' <summary>
    ''' Sets fonts and the include box, then fills the graph property list and the fluid list. No
    ''' fluid is selected yet, so the properties list starts empty.
    ''' </summary>
    Private Sub FluidEditListForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim I As Integer

        Call SetFonts(Me)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        CHK_Include.Text = "Show Fluids Provided by " & (AFTAppName).Trim
        ' If this changes the check state, CHK_Include_CheckedChanged has already loaded the list.
        ' The explicit Load_User_Fluids call below covers the case where the box was already
        ' checked.
        CHK_Include.CheckState = System.Windows.Forms.CheckState.Checked
        ' On first load CurrentFluidObj may still be Nothing. LoadPhysicalPropertyTypes then
        ' returns early and the combo is filled on the first selection instead.
        Call LoadPhysicalPropertyTypes()
        Call Load_User_Fluids()
        I = SetTabStopsInAFTListBox(LST_Fluid, New Integer() {80})
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Rebuilds LST_Fluid from CustomFluidObj entries 1 to NumCustomFluids, storing each entry's
    ''' index as the item value that the other handlers use to look up CustomFluidObj. Fluids whose
    ''' database has DBSourceType 1 are listed only when CHK_Include is checked. With
    ''' NumCustomFluids = 0 the list ends up empty.
    ''' </summary>
    Private Sub Load_User_Fluids()
        'Loads fluids into list box LST_Fluid
        If EXE_Mode Then On Error Resume Next

        Dim FluidIndex, NotProvByAFT As Integer

        If CHK_Include.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' &HFFFF is used as a bit mask, so Or-ing it in below makes the test nonzero for every
            ' fluid.
            NotProvByAFT = &HFFFF 'Show both AFT and Other fluids
        Else
            NotProvByAFT = 0
        End If
        LST_Fluid.BindStart()
        For FluidIndex = 1 To NumCustomFluids
            ' For a fluid from a database whose DBSourceType is not 1, the negated Boolean gives
            ' 1, so the test passes whether the mask is 0 or &HFFFF. For type 1 it gives 0, so the
            ' test depends only on the mask. For example, with the box unchecked, 0 Or 0 hides the
            ' fluid.
            If -(Not (DatabaseObj(CustomFluidObj(FluidIndex).DBSourceNum).DBSourceType = 1)) Or NotProvByAFT Then
                LST_Fluid.AFTListAdd(CustomFluidObj(FluidIndex).FluidName, FluidIndex)
            End If
        Next FluidIndex
        LST_Fluid.BindEnd()

    End Sub

    ''' <summary>
    ''' Central refresh, raised by the list and also called directly by the edit and graph handlers.
    ''' It replaces CurrentFluidObj with the fluid named by the selected text, read from the
    ''' database, then rebuilds the graph property combo and fills LST_Properties. For standard
    ''' fluids it shows the reference data and each property's fit; for Bayer liquor it shows the
    ''' six concentrations. It also enables or disables the edit buttons and the graph frame
    ''' according to read-only status and fluid type.
    ''' </summary>
    Private Sub LST_Fluid_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Fluid.SelectedIndexChanged
        Dim FluidIndVarStr As String 'String that defines the fluid independent variable (e.g. T)
        Dim TempUnits As String 'Independent variable with its units (e.g. Temperature (C))
        Dim RetCode As Integer
        Dim Column, NumCols As Integer

        ' The shared object is cleared first, so an empty selection or a failed lookup leaves a
        ' blank CFluid rather than the previous fluid.
        CurrentFluidObj = Nothing
        CurrentFluidObj = New CFluid

        ' With no selected text it returns before BindStart, so LST_Properties keeps whatever it
        ' showed.
        If EmptyString(LST_Fluid.Text) Then Exit Sub

        'Property includes fluids from custom DB files (e.g. custom fluids)
        Call SetUpCustomFluidData(LST_Fluid.Text, CurrentFluidObj, 0, RetCode)
        LST_Properties.BindStart()
        ' BindStart has already run, so on failure the jump to SkipFluid closes the bind with
        ' nothing added and the properties list ends up empty.
        If RetCode <> 0 Then
            Cursor.Current = Cursors.Default
            Call ShowMessage("Could not find fluid in database.", 0, 48, Me)
            GoTo SkipFluid

        End If
        ' The graphable properties depend on the fluid just loaded, so the combo is rebuilt after
        ' every successful load.
        Call LoadPhysicalPropertyTypes()

        'Load Fluid Information into the Properties List Box
        'Determine Type of Fluid (Standard or Bayer Liquor)

        With CurrentFluidObj
            Select Case .FluidType
                Case CT_StandardFluid

                    ' For read-only fluids the three edit buttons are disabled and the label is
                    ' shown; otherwise all three are enabled. The Bayer branch below applies the
                    ' same rule.
                    If .FluidReadOnly Then
                        LBL_ReadOnly.Visible = True
                        BTN_DeleteFluid.Enabled = False
                        BTN_ChangeFluidConstants.Enabled = False
                        BTN_ChangeFluidName.Enabled = False
                    Else
                        LBL_ReadOnly.Visible = False
                        BTN_DeleteFluid.Enabled = True
                        BTN_ChangeFluidConstants.Enabled = True
                        BTN_ChangeFluidName.Enabled = True
                    End If
                    ' FluidIndVarStr is the short symbol used inside the equation text. TempUnits
                    ' is the full caption with units, used in the "vs." lines.
                    FluidIndVarStr = FluidIndVarText(.IndependentVariableType, True, 1)
                    Select Case .IndependentVariableType 'TempIndex, WPIndex, VpIndex
                        Case TempIndex
                            TempUnits = FluidIndVarText(TempIndex, True) & " (" & .TemperatureUnits & ")"
                            ' Maximum and minimum temperature are listed only when temperature is
                            ' the independent variable.
                            LST_Properties.AFTListAdd("Max Temperature= " & ToSTR(.MaxTemp) & " (" & .TemperatureUnits & ")", -1)
                            LST_Properties.AFTListAdd("Min Temperature= " & ToSTR(.MinTemp) & " (" & .TemperatureUnits & ")", -1)
                        Case WPIndex, VpIndex
                            TempUnits = FluidIndVarText(.IndependentVariableType, True) & " (%)"
                    End Select

                    Select Case .IndependentVariableType 'TempIndex, WPIndex, VpIndex
                        Case TempIndex, WPIndex
                            ' A RefTemp of -99999 or below means no reference data is stored. In
                            ' that case a single notice replaces both reference lines.
                            If .RefTemp > -99999.0# Then
                                LST_Properties.AFTListAdd("Ref. Temperature= " & ToSTR(.RefTemp) & " (" & .TemperatureUnits & ")", -1)
                                LST_Properties.AFTListAdd("Ref. Enthalpy= " & ToSTR(.RefEnthalpy) & " (" & .RefEnthalpyUnits & ")", -1)
                            Else
                                LST_Properties.AFTListAdd("No " & "Reference Temperature/Enthalpy Information", -1)
                            End If
                            LST_Properties.AFTListAdd(" ", -1)
                    End Select
                    'Density
                    LST_Properties.AFTListAdd("================================", -1)
                    LST_Properties.AFTListAdd("Density:", -1)
                    Select Case .DensityCurveFitType
                        Case CT_Interp_XY 'X-Y Interpolated Data
                            ' InterpolatedColumn gives the RawDataSet column holding this
                            ' property. DataList returns its points as tab-separated rows that
                            ' line up under the Num, X Data and Y Data heading.
                            NumCols = .InterpolatedColumn(PT_Density)
                            LST_Properties.AFTListAdd("X-Y Interpolated Data", -1)
                            LST_Properties.AFTListAdd("Rho (" & .DensityUnits & ") vs. " & TempUnits, -1)
                            LST_Properties.AFTListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                            AddStringArrayToListBox(LST_Properties, .RawDataSet.DataList(NumCols, True, sepTypeEnum.sepTypeTab, True, False, False), True)
                        Case CT_Polynomial 'Polynomial
                            LST_Properties.AFTListAdd("Polynomial", -1)
                            LST_Properties.AFTListAdd("Rho (" & .DensityUnits & ") vs. " & TempUnits, -1)
                            LST_Properties.AFTListAdd("Rho(" & FluidIndVarStr & ") = a + b" & FluidIndVarStr & " + c" & FluidIndVarStr & "^2 + d" & FluidIndVarStr & "^3 + e" & FluidIndVarStr & "^4", -1)
                            For Column = 0 To (.NumDensityCurveFitConstants - 1)
                                ' Each constant is labelled with the character whose code is
                                ' Column + fchar_Offset, so consecutive constants get consecutive
                                ' letters that match the a, b, c names in the equation line.
                                LST_Properties.AFTListAdd(CStr(Convert.ToChar((Column + fchar_Offset))) & "= " & vbTab & ToSTR(.DensityConstant(Column)), -1)
                            Next Column
                            ' A polynomial with zero constants gets a notice instead of an empty
                            ' block.
                            If (.NumDensityCurveFitConstants = 0) Then LST_Properties.AFTListAdd("No Density Data Defined", -1)
                        Case Else
                    End Select
                    LST_Properties.AFTListAdd(" ", -1)
                    'Viscosity
                    LST_Properties.AFTListAdd("================================", -1)
                    LST_Properties.AFTListAdd("Dynamic Viscosity:", -1)
                    Select Case .ViscosityCurveFitType
                        Case CT_Interp_XY 'X-Y Interpolated Data
                            NumCols = .InterpolatedColumn(PT_Viscosity)
                            LST_Properties.AFTListAdd("X-Y Interpolated Data", -1)
                            LST_Properties.AFTListAdd("Mu (" & .ViscosityUnits & ") vs. " & TempUnits, -1)
                            LST_Properties.AFTListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                            AddStringArrayToListBox(LST_Properties, .RawDataSet.DataList(NumCols, True, sepTypeEnum.sepTypeTab, True, False, False), True)
                        Case CT_Polynomial 'Polynomial
                            LST_Properties.AFTListAdd("Polynomial", -1)
                            LST_Properties.AFTListAdd("Mu (" & .ViscosityUnits & ") vs. " & TempUnits, -1)
                            LST_Properties.AFTListAdd("Mu(" & FluidIndVarStr & ") = a + b" & FluidIndVarStr & " + c" & FluidIndVarStr & "^2 + d" & FluidIndVarStr & "^3 + e" & FluidIndVarStr & "^4", -1)
                            For Column = 0 To (.NumViscosityCurveFitConstants - 1)
                                LST_Properties.AFTListAdd(CStr(Convert.ToChar((Column + fchar_Offset))) & "= " & vbTab & ToSTR(.ViscosityConstant(Column)), -1)
                            Next Column
                            If (.NumViscosityCurveFitConstants = 0) Then LST_Properties.AFTListAdd("No Viscosity Data Defined", -1)
                        Case CT_Viscosity_Math 'Function
                            LST_Properties.AFTListAdd("Function", -1)
                            LST_Properties.AFTListAdd("Mu (" & .ViscosityUnits & ") vs. " & TempUnits, -1)
                            LST_Properties.AFTListAdd("Mu(" & FluidIndVarStr & ") = 10^(a + b /" & FluidIndVarStr & " + c *" & FluidIndVarStr & " + d" & FluidIndVarStr & "^2)", -1)
                            For Column = 0 To (.NumViscosityCurveFitConstants - 1)
                                LST_Properties.AFTListAdd(CStr(Convert.ToChar((Column + fchar_Offset))) & "= " & vbTab & ToSTR(.ViscosityConstant(Column)), -1)
                            Next Column
                            If (.NumViscosityCurveFitConstants = 0) Then LST_Properties.AFTListAdd("No Viscosity Data Defined", -1)
                        Case Else
                    End Select 'ViscosityCurveFitType
                    'Present values of fluid variables at each T
                    Select Case .IndependentVariableType
                        ' Temperature and weight-percent fluids show specific heat, thermal
                        ' conductivity and vapor pressure. Volume-percent fluids instead show
                        ' rigidity coefficient, yield stress and vapor pressure.
                        Case TempIndex, WPIndex
                            'Specific Heat
                            LST_Properties.AFTListAdd(" ", -1)
                            LST_Properties.AFTListAdd("================================", -1)
                            LST_Properties.AFTListAdd("Specific Heat:", -1)
                            Select Case .SpecificHeatCurveFitType
                                Case CT_Interp_XY 'X-Y Interpolated Data
                                    NumCols = .InterpolatedColumn(PT_SpecificHeat)
                                    LST_Properties.AFTListAdd("X-Y Interpolated Data", -1)
                                    LST_Properties.AFTListAdd("Cp (" & .SpecificHeatUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                                    AddStringArrayToListBox(LST_Properties, .RawDataSet.DataList(NumCols, True, sepTypeEnum.sepTypeTab, True, False, False), True)
                                Case CT_Polynomial 'Polynomial
                                    LST_Properties.AFTListAdd("Polynomial", -1)
                                    LST_Properties.AFTListAdd("Cp (" & .SpecificHeatUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("Cp(" & FluidIndVarStr & ") = a + b" & FluidIndVarStr & " + c" & FluidIndVarStr & "^2 + d" & FluidIndVarStr & "^3 + e" & FluidIndVarStr & "^4", -1)
                                    For Column = 0 To (.NumSpecificHeatCurveFitConstants - 1)
                                        LST_Properties.AFTListAdd(CStr(Convert.ToChar((Column + fchar_Offset))) & "= " & vbTab & ToSTR(.SpecificHeatConstant(Column)), -1)
                                    Next Column
                                    If (.NumSpecificHeatCurveFitConstants = 0) Then LST_Properties.AFTListAdd("No Specific Heat Data Defined", -1)
                                Case Else
                            End Select 'SpecificHeatCurveFitType
                            LST_Properties.AFTListAdd(" ", -1)
                            LST_Properties.AFTListAdd("================================", -1)
                            'Thermal Conductivity
                            LST_Properties.AFTListAdd("Thermal Conductivity:", -1)
                            Select Case .ThermalConductivityCurveFitType
                                Case CT_Interp_XY 'X-Y Interpolated Data
                                    NumCols = .InterpolatedColumn(PT_ThermalConductivity)
                                    LST_Properties.AFTListAdd("X-Y Interpolated Data", -1)
                                    LST_Properties.AFTListAdd("kt (" & .ThermalConductivityUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                                    AddStringArrayToListBox(LST_Properties, .RawDataSet.DataList(NumCols, True, sepTypeEnum.sepTypeTab, True, False, False), True)
                                Case CT_Polynomial 'Polynomial
                                    LST_Properties.AFTListAdd("Polynomial", -1)
                                    LST_Properties.AFTListAdd("kt (" & .ThermalConductivityUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("kt(" & FluidIndVarStr & ") = a + b" & FluidIndVarStr & " + c" & FluidIndVarStr & "^2 + d" & FluidIndVarStr & "^3 + e" & FluidIndVarStr & "^4", -1)
                                    For Column = 0 To (.NumThermalConductivityCurveFitConstants - 1)
                                        LST_Properties.AFTListAdd(CStr(Convert.ToChar((Column + fchar_Offset))) & "= " & vbTab & ToSTR(.ThermalConductivityConstant(Column)), -1)
                                    Next Column
                                    If (.NumThermalConductivityCurveFitConstants = 0) Then LST_Properties.AFTListAdd("No Thermal Conductivity Data " & "Defined", -1)
                                Case Else
                            End Select 'ThermalConductivityCurveFitType
                            LST_Properties.AFTListAdd(" ", -1)
                            LST_Properties.AFTListAdd("================================", -1)
                            'Vapor Pressure
                            LST_Properties.AFTListAdd("Vapor Pressure:", -1)
                            Select Case .VaporPressureCurveFitType
                                Case CT_Interp_XY 'X-Y Interpolated Data
                                    NumCols = .InterpolatedColumn(PT_VaporPressure)
                                    LST_Properties.AFTListAdd("X-Y Interpolated Data", -1)
                                    LST_Properties.AFTListAdd("Pv (" & .VaporPressureUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                                    AddStringArrayToListBox(LST_Properties, .RawDataSet.DataList(NumCols, True, sepTypeEnum.sepTypeTab, True, False, False), True)
                                Case CT_Polynomial 'Polynomial
                                    LST_Properties.AFTListAdd("Polynomial", -1)
                                    LST_Properties.AFTListAdd("Pv (" & .VaporPressureUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("Pv(" & FluidIndVarStr & ") = a + b" & FluidIndVarStr & " + c" & FluidIndVarStr & "^2 + d" & FluidIndVarStr & "^3 + e" & FluidIndVarStr & "^4", -1)
                                    For Column = 0 To (.NumVaporPressureCurveFitConstants - 1)
                                        LST_Properties.AFTListAdd(CStr(Convert.ToChar((Column + fchar_Offset))) & "= " & vbTab & ToSTR(.VaporPressureConstant(Column)), -1)
                                    Next Column
                                    If (.NumVaporPressureCurveFitConstants = 0) Then LST_Properties.AFTListAdd("No Vapor Pressure Data Defined", -1)
                                Case CT_VP_Math 'LogPolynomial
                                    LST_Properties.AFTListAdd("Function", -1)
                                    LST_Properties.AFTListAdd("Pv (" & .VaporPressureUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("Pv(" & FluidIndVarStr & ") = 10^(a + b /" & FluidIndVarStr & " + c * LN(" & FluidIndVarStr & ") + d" & FluidIndVarStr & " + e" & FluidIndVarStr & "^2)", -1)
                                    For Column = 0 To (.NumVaporPressureCurveFitConstants - 1)
                                        LST_Properties.AFTListAdd(CStr(Convert.ToChar((Column + fchar_Offset))) & "= " & vbTab & ToSTR(.VaporPressureConstant(Column)), -1)
                                    Next Column
                                    If (.NumVaporPressureCurveFitConstants = 0) Then LST_Properties.AFTListAdd("No Vapor Pressure " & "Data Defined", -1)
                                Case Else
                            End Select 'VaporPressureCurveFitType
                        ' Rigidity coefficient and yield stress blocks, with their headers, are
                        ' added only when the fit is polynomial or X-Y. Any other fit type adds
                        ' nothing for that property.
                        Case VpIndex 'volume percent (misc data - solids, rigidity coef, etc)
                            Select Case .RigidityCoefCurveFitType
                                Case CT_Polynomial
                                    'Rigidity Coefficient (Young's Modulus)
                                    LST_Properties.AFTListAdd(" ", -1)
                                    LST_Properties.AFTListAdd("================================", -1)
                                    LST_Properties.AFTListAdd("Rigidity Coefficient:", -1)
                                    LST_Properties.AFTListAdd("Rc (" & .RigidityCoefUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("Rc(" & FluidIndVarStr & ") = " & "a + b" & FluidIndVarStr & " + c" & FluidIndVarStr & _
                                                 "^2 + d" & FluidIndVarStr & "^3 + e" & FluidIndVarStr & "^4", -1)
                                    For Column = 0 To (.NumRigidityCoefCurveFitConstants - 1)
                                        LST_Properties.AFTListAdd(CStr(Convert.ToChar((Column + fchar_Offset))) & "= " & vbTab & ToSTR(.RigidityCoefConstant(Column)), -1)
                                    Next Column
                                    If (.NumRigidityCoefCurveFitConstants = 0) Then LST_Properties.AFTListAdd("No Rigidity Data Defined", -1)
                                Case CT_Interp_XY
                                    NumCols = .InterpolatedColumn(PT_RigidityCoef)
                                    LST_Properties.AFTListAdd("X-Y Interpolated Data", -1)
                                    LST_Properties.AFTListAdd("Rc (" & .RigidityCoefUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                                    AddStringArrayToListBox(LST_Properties, .RawDataSet.DataList(NumCols, True, sepTypeEnum.sepTypeTab, True, False, False), True)
                                Case Else
                            End Select
                            'Yield Stress
                            Select Case .YieldStressCurveFitType
                                Case CT_Polynomial
                                    LST_Properties.AFTListAdd(" ", -1)
                                    LST_Properties.AFTListAdd("================================", -1)
                                    LST_Properties.AFTListAdd("Yield Stress:", -1)
                                    LST_Properties.AFTListAdd("YS (" & .YieldStressUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("YS(" & FluidIndVarStr & ") = " & "a + b" & FluidIndVarStr & " + c" & FluidIndVarStr & _
                                               "^2 + d" & FluidIndVarStr & "^3 + e" & FluidIndVarStr & "^4", -1)
                                    For Column = 0 To (.NumYieldStressCurveFitConstants - 1)
                                        LST_Properties.AFTListAdd(CStr(Convert.ToChar((Column + fchar_Offset))) & "= " & vbTab & ToSTR(.YieldStressConstant(Column)), -1)
                                    Next Column
                                    If (.NumYieldStressCurveFitConstants = 0) Then LST_Properties.AFTListAdd("No Yield Stress Data Defined", -1)
                                Case CT_Interp_XY
                                    NumCols = .InterpolatedColumn(PT_YieldStress)
                                    LST_Properties.AFTListAdd("X-Y Interpolated Data", -1)
                                    LST_Properties.AFTListAdd("YS (" & .YieldStressUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                                    AddStringArrayToListBox(LST_Properties, .RawDataSet.DataList(NumCols, True, sepTypeEnum.sepTypeTab, True, False, False), True)
                                Case Else
                            End Select 'YieldStressCurveFitType
                            LST_Properties.AFTListAdd(" ", -1)
                            LST_Properties.AFTListAdd("================================", -1)
                            LST_Properties.AFTListAdd("Vapor Pressure:", -1)
                            ' This vapor pressure block has no Function case, so for a
                            ' volume-percent fluid with that fit only the header is listed.
                            Select Case .VaporPressureCurveFitType
                                Case CT_Interp_XY 'X-Y Interpolated Data
                                    NumCols = .InterpolatedColumn(PT_VaporPressure)
                                    LST_Properties.AFTListAdd("X-Y Interpolated Data", -1)
                                    LST_Properties.AFTListAdd("Pv (" & .VaporPressureUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                                    AddStringArrayToListBox(LST_Properties, .RawDataSet.DataList(NumCols, True, sepTypeEnum.sepTypeTab, True, False, False), True)
                                Case CT_Polynomial 'Polynomial
                                    LST_Properties.AFTListAdd("Polynomial", -1)
                                    LST_Properties.AFTListAdd("Pv (" & .VaporPressureUnits & ") vs. " & TempUnits, -1)
                                    LST_Properties.AFTListAdd("Pv(" & FluidIndVarStr & ") = a + b" & FluidIndVarStr & " + c" & FluidIndVarStr & "^2 + d" & FluidIndVarStr & "^3 + e" & FluidIndVarStr & "^4", -1)
                                    For Column = 0 To (.NumVaporPressureCurveFitConstants - 1)
                                        LST_Properties.AFTListAdd(CStr(Convert.ToChar((Column + fchar_Offset))) & "= " & vbTab & ToSTR(.VaporPressureConstant(Column)), -1)
                                    Next Column
                                    If (.NumVaporPressureCurveFitConstants = 0) Then LST_Properties.AFTListAdd("No Vapor Pressure Data Defined", -1)
                                Case Else
                            End Select 'VaporPressureCurveFitType

                    End Select

                    ' Standard fluids re-enable the graph frame only when EnableJalbeliaFeatures
                    ' is set. Every other type disables it below.
                    If EnableJalbeliaFeatures Then
                        Call EnableControlsInContainer(Me, FRA_Graph, True, , True)
                    End If
                Case Else
                    ' The Case Else branch treats the fluid as Bayer liquor and lists its six
                    ' concentrations, each in grams per liter of liquor.
                    LST_Properties.AFTListAdd("TA = " & ToSTR(.BayerTA) & " grams / liter liquor", -1)
                    LST_Properties.AFTListAdd("TC = " & ToSTR(.BayerTC) & " grams / liter liquor", -1)
                    LST_Properties.AFTListAdd("A = " & ToSTR(.BayerA) & " grams / liter liquor", -1)
                    LST_Properties.AFTListAdd("Cl = " & ToSTR(.BayerCl) & " grams / liter liquor", -1)
                    LST_Properties.AFTListAdd("SO4 = " & ToSTR(.BayerSO4) & " grams / liter liquor", -1)
                    LST_Properties.AFTListAdd("TOC = " & ToSTR(.BayerTOC) & " grams / liter liquor", -1)

                    ' Graphing is disabled for this branch, since BTN_Graph_Click plots only the
                    ' curve-fit properties of standard fluids.
                    Call EnableControlsInContainer(Me, FRA_Graph, False, , True)

                    If .FluidReadOnly Then
                        LBL_ReadOnly.Visible = True
                        BTN_DeleteFluid.Enabled = False
                        BTN_ChangeFluidConstants.Enabled = False
                        BTN_ChangeFluidName.Enabled = False
                    Else
                        LBL_ReadOnly.Visible = False
                        BTN_DeleteFluid.Enabled = True
                        BTN_ChangeFluidConstants.Enabled = True
                        BTN_ChangeFluidName.Enabled = True
                    End If

            End Select
        End With
SkipFluid:
        LST_Properties.BindEnd()
    End Sub

    ''' <summary>
    ''' Returns True when any of density, viscosity, vapor pressure, specific heat or thermal
    ''' conductivity in CurrentFluidObj has fit type 1. Rigidity coefficient and yield stress are
    ''' not checked. A fluid whose type is not CT_StandardFluid always gives False, so the
    ''' conversion prompt in BTN_ChangeFluidConstants_Click appears only for standard fluids.
    ''' </summary>
    Private Function FluidHasAwkData() As Boolean
        'Returns true if the physical property has data that is solely an equation (such data are no longer supported).
        With CurrentFluidObj
            If .FluidType <> CT_StandardFluid And .FluidType <> CT_StandardFluid Then Return False
            If .DensityCurveFitType = 1 Then Return True
            If .ViscosityCurveFitType = 1 Then Return True
            If .VaporPressureCurveFitType = 1 Then Return True
            If .SpecificHeatCurveFitType = 1 Then Return True
            If .ThermalConductivityCurveFitType = 1 Then Return True
        End With
        Return False
    End Function

    ''' <summary>
    ''' Fit types other than 1 and every stored constant are left as they are. Afterwards
    ''' FluidHasAwkData returns False for the same object.
    ''' </summary>
    Private Sub DeleteAwkData()
        With CurrentFluidObj
            ' Resets each property with fit type 1 to polynomial with an empty equation, in
            ' CurrentFluidObj only. The database changes only if the following edit is saved.
            If .DensityCurveFitType = 1 Then .DensityCurveFitType = CT_Polynomial : .DensityEquation = "" '-3 Polynomial
            If .ViscosityCurveFitType = 1 Then .ViscosityCurveFitType = CT_Polynomial : .ViscosityEquation = ""
            If .VaporPressureCurveFitType = 1 Then .VaporPressureCurveFitType = CT_Polynomial : .VaporPressureEquation = ""
            If .SpecificHeatCurveFitType = 1 Then .SpecificHeatCurveFitType = CT_Polynomial : .SpecificHeatEquation = ""
            If .ThermalConductivityCurveFitType = 1 Then .ThermalConductivityCurveFitType = CT_Polynomial : .ThermalConductivityEquation = ""
        End With
    End Sub

    Private Function AllTextConstantsZero(ByRef PropertyTypeFlag As fluidPropertyTypeEnum, ByVal NFirst As Integer, ByVal NLast As Integer) As Boolean
    End Function
End Class
