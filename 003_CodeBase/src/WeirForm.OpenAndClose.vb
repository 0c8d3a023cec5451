' Edits one weir junction through a temporary junction object, and decides how the form closes,
' jumps elsewhere or copies data in from another junction. SetupFormBeforeLoad creates FormJctObj
' and fills the combos, and WeirForm_Load snapshots its build strings. UnloadJctData validates the
' controls, moves them into FormJctObj, checks save state and steady/transient consistency, then
' copies the result into GlobalMod.JctObj. OK and Jump both run UnloadJctData first and stay on
' the form if it fails. "Same as" copies are staged in slot 0 of GlobalMod.JctObj, and LoadFlag
' stops combo handlers from reacting while controls are filled by code.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Partial Friend Class WeirForm
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iCommonJunctionTransientform
	Implements iOverrideCustomJctEditForm
    ''' <summary>
    ''' Commits the current junction, then picks a target from the Find dialog, or from a
    ''' JumpToJctIndex/JumpToPipeIndex preset by the F5 handler. A junction of the same type is
    ''' reloaded into this form; any other target closes the form with OK and leaves the target in
    ''' the jump fields for the caller.
    ''' </summary>
    Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
        Dim TempForm As New FindFrm
        Dim MaxJctIndexBeforeNodeInstalled As Integer
        If EXE_Mode Then On Error Resume Next
        ' If the commit fails, both jump targets are cleared so a stale preset cannot be reused
        ' the next time Jump is pressed.
        If UnloadJctData() = False Then
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            Exit Sub
        End If
        ' Holds the junction being left, used both to spot a jump to itself and to compare
        ' junction types.
        MaxJctIndexBeforeNodeInstalled = Me.CurrentJctIndex
        ' The dialog is shown only when nothing is preset; a preset target is copied into TempForm
        ' so the same decision code below handles both cases without a dialog.
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
            TempForm.ShowJump(Me)
            TempForm.ShowDialog(Me)
        ElseIf JumpToPipeIndex > 0 Then
            TempForm.JumpToPipeIndex = JumpToPipeIndex
            TempForm.JumpToJctIndex = 0
        ElseIf JumpToJctIndex > 0 Then
            TempForm.JumpToPipeIndex = 0
            TempForm.JumpToJctIndex = JumpToJctIndex
        End If

        ' At this point the edits are already in the global junction, and Cancel is disabled while
        ' the form stays on the current junction.
        If TempForm.DialogResult = Windows.Forms.DialogResult.Cancel Or _
            TempForm.JumpToJctIndex = MaxJctIndexBeforeNodeInstalled Then
            Me.BTN_Cancel.Enabled = False
            Me.JumpToPipeIndex = 0
            Me.JumpToJctIndex = 0
        Else
            If TempForm.JumpToJctIndex > 0 Then
                ' A matching JctType lets this form edit the new junction in place; a different
                ' type needs another editor, so the form closes and hands the index back.
                If JctObj(TempForm.JumpToJctIndex).JctType = JctObj(MaxJctIndexBeforeNodeInstalled).JctType Then
                    ' A fresh temporary object must exist before CurrentJctIndex changes and
                    ' New_JctLoad fills the controls from the new junction.
                    SetFormObj()
                    Me.CurrentJctIndex = TempForm.JumpToJctIndex
                    FORMInput.JumpToJctIndex = Me.CurrentJctIndex
                    SelectObjectGraphics(Me.CurrentJctIndex, False)
                    New_JctLoad()
                    Me.JumpToPipeIndex = 0
                    Me.JumpToJctIndex = 0
                Else
                    Me.JumpToJctIndex = TempForm.JumpToJctIndex
                    Me.JumpToPipeIndex = TempForm.JumpToPipeIndex
                    FORMInput.JumpToJctIndex = Me.JumpToJctIndex
                    SelectObjectGraphics(Me.JumpToJctIndex, False)
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Else
                ' Pipe targets always close the form; the pipe index is passed to
                ' SelectObjectGraphics negated, unlike the junction calls above.
                Me.JumpToJctIndex = TempForm.JumpToJctIndex
                Me.JumpToPipeIndex = TempForm.JumpToPipeIndex
                FORMInput.JumpToPipeIndex = Me.JumpToPipeIndex
                SelectObjectGraphics(-JumpToPipeIndex, False)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
        TempForm.Dispose()
    End Sub
    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
        ChangeJctIcon(Me.IMG_Icon, FormJctObj)
    End Sub
    ''' <summary>
    ''' The form closes only when UnloadJctData succeeds; otherwise it stays open so the user can
    ''' correct the input.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then On Error Resume Next
        If UnloadJctData() = False Then Exit Sub
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs validate, transfer into FormJctObj, save-state check, steady/transient check, copy into
    ''' the global junction, then final transfer. Any failed step returns False before the copy into
    ''' GlobalMod.JctObj, so the stored junction is left unchanged.
    ''' </summary>
    Private Function UnloadJctData() As Boolean
        If EXE_Mode Then On Error Resume Next
        Dim ErrorString As String
        If DataOnCloseOK() = False Then UnloadJctData = False : Exit Function
        Transfer_Weir_Data(True)
        If Me.FormUsage = specwinUsageEnum.specwinUsageNormal Then
            ' Compares the edited object against the build strings captured in WeirForm_Load; a
            ' ModelNotSaved result aborts the close and resets ModelSavedStateAfterClose to the
            ' global ModelSavedFlag.
            Me.ModelSavedStateAfterClose = Me.FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(Me.OutputDependentBuildStringUponEntry, Me.FullBuildStringUponFormEntry)
            If Me.ModelSavedStateAfterClose = ModelSaveFlagEnum.ModelNotSaved Then
                Me.ModelSavedStateAfterClose = ModelSavedFlag
                UnloadJctData = False
                Exit Function
            End If
        End If
        If Me.FormUsage = specwinUsageEnum.specwinUsageNormal Then
            ' Only in normal usage, a steady/transient mismatch is reported with its message and
            ' the close is refused.
            If Me.FormJctObj.JWeir.SteadyTransientConsistent(Me.FormJctObj, ErrorString) = False Then
                ShowMessage(ErrorString, MessageBoxButtons.OK, vbExclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                UnloadJctData = False
                Exit Function
            End If
        End If
        ' This comparison must happen before CopyMeFrom overwrites the stored junction, or a
        ' change in YDataVaries would go unnoticed and GraphicsChange would not be set.
        If Me.FormJctObj.JWeir(0).YDataVaries(1) <> GlobalMod.JctObj(Me.CurrentJctIndex).JWeir(0).YDataVaries(1) Then GraphicsChange = True
        GlobalMod.JctObj(Me.CurrentJctIndex).CopyMeFrom(Me.FormJctObj, 2)
        If Me.FormUsage = specwinUsageEnum.specwinUsageNormal Then DoFinalJctSpecXfer(Me.CurrentJctIndex)
        With GlobalMod.JctObj(Me.CurrentJctIndex)
            ' The elevation and units are read from the junction just updated, so they match what
            ' was committed.
            If ParameterData.ElevationSpecified = 2 Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With
        UnloadJctData = True
    End Function

    ''' <summary>
    ''' Ignores "(None)", an empty selection and events raised while LoadFlag is set. An index of
    ''' zero or below counts as not found.
    ''' </summary>
    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        Dim CustomIndex As Integer
        If EXE_Mode Then On Error Resume Next
        If Me.CMB_CustomList.Text = "(None)" Or Me.CMB_CustomList.SelectedIndex < 0 Then Exit Sub
        If LoadFlag = True Then Exit Sub
        ' LoadFlag is raised before loading so control events fired while the form is filled are
        ' ignored; a failed lookup lowers it again.
        LoadFlag = True
        CustomIndex = GetCustomCompIndex(Me.CMB_CustomList.Text)
        If CustomIndex <= 0 Then
            ShowMessage("Could not find specified custom junction type in user database.", MessageBoxButtons.OK, vbExclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            LoadFlag = False
            Exit Sub
        End If
        LoadDataFromCustomObj(CustomIndex)
    End Sub
    Private Sub CMB_SameAs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        ' Swallowing keystrokes means the combo can only be changed by picking an entry from its
        ' list.
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Entry 0 labelled "Parent Junction Data" copies from the parent; any other entry copies the
    ''' chosen junction, passing its Number as the tag. Choosing the current junction does nothing.
    ''' </summary>
    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        Dim OtherJctTag As Integer
        Dim OtherJctIndex As Integer
        If EXE_Mode Then On Error Resume Next

        If LoadFlag = True Then Exit Sub

        If String.IsNullOrEmpty(Me.CMB_SameAs.Text) Then Exit Sub
        If Me.CMB_SameAs.Text = "Parent Junction Data" And Me.CMB_SameAs.SelectedIndex = 0 Then
            OtherJctIndex = Me.CMB_SameAs.AFTListSelectedValue
            CopyOtherJct(OtherJctIndex, 0, True)
        Else
            OtherJctIndex = Me.CMB_SameAs.AFTListSelectedValue
            OtherJctTag = GlobalMod.JctObj(OtherJctIndex).Number
            If OtherJctIndex = Me.CurrentJctIndex Then Exit Sub
            CopyOtherJct(OtherJctIndex, OtherJctTag, False)
        End If
        ' Clearing the selection lets the same entry be picked again and fire this event again.
        Me.CMB_SameAs.SelectedIndex = -1
        If Me.HighlightOn = True Then
            ToggleHighlightTwice()
        End If
    End Sub
    ''' <summary>
    ''' Stages the form's current data in GlobalMod.JctObj(0), lets PipeSameAsForm work on that
    ''' slot, then copies the slot back into FormJctObj with mode 5 and reloads the controls. When
    ''' CurrentJctIndex is above 0, slot 0 is rebuilt here and released on every exit that reaches
    ''' the dialog.
    ''' </summary>
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
        Dim SameAsForm As PipeSameAsForm
        If EXE_Mode Then On Error Resume Next
        If OtherJctIndex = 0 Then Exit Sub
        ' Copying parent data needs a real current junction, so index 0 is rejected.
        If CopyParentData = True And Me.CurrentJctIndex = 0 Then Exit Sub
        ' When CurrentJctIndex is 0 an existing slot 0 is reused, and it is not released
        ' afterwards.
        If Me.CurrentJctIndex > 0 Or GlobalMod.JctObj(0) Is Nothing Then
            GlobalMod.JctObj(0) = Nothing
            GlobalMod.JctObj(0) = New CJctCommon
            GlobalMod.JctObj(0).InitializeJctType(28)
        End If
        ' The controls are moved into FormJctObj first so unsaved edits become part of the staged
        ' copy.
        Transfer_Weir_Data(False)
        GlobalMod.JctObj(0).CopyMeFrom(Me.FormJctObj, 1)
        SameAsForm = New PipeSameAsForm
        With SameAsForm
            .OtherObjTag = OtherJctTag
            .OtherObjIndex = OtherJctIndex
            If CopyParentData = True Then
                .OtherJctType = Me.FormJctObj.JctType
                .ShowJctSameAsParent(Me)
            Else
                .ShowJctSameAs(Me)

            End If
            ' On cancel FormJctObj is left untouched; only the staging slot is released.
            If .Cancelled = True Then
                If Me.CurrentJctIndex > 0 Then GlobalMod.JctObj(0) = Nothing
                SameAsForm = Nothing
                Exit Sub
            End If
        End With
        SameAsForm = Nothing
        Me.FormJctObj.CopyMeFrom(GlobalMod.JctObj(0), 5)
        ' LoadFlag is raised around the reload so CMB_SameAs and CMB_CustomList handlers don't
        ' fire while the controls are refilled.
        LoadFlag = True
        Load_WeirData()
        LoadFlag = False
        If Me.CurrentJctIndex > 0 Then GlobalMod.JctObj(0) = Nothing
        If Me.HighlightOn = True Then
            ToggleHighlightTwice()
        End If
    End Sub
    Private Sub CMB_SameAs_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.Leave
        Me.CMB_SameAs.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Every check runs even after one fails, and each one adds to ErrorFlag. CloseFormFlag is
    ''' raised first and treated as an error if it is no longer set when the checks finish.
    ''' </summary>
    Private Function DataOnCloseOK() As Boolean
        If EXE_Mode Then On Error Resume Next
        DataOnCloseOK = True
        Me.CloseFormFlag = True
        Dim ErrorFlag As Boolean = False
        If Me.CurrentJctIndex > 0 Then
            'Junction Number'
            If String.IsNullOrEmpty(Me.TXT_JctNumber.Text) = True Then
                ' An empty junction number is restored from the stored junction instead of being
                ' rejected.
                Me.TXT_JctNumber.Text = GlobalMod.JctObj(Me.CurrentJctIndex).Number
            Else
                JUNCTION.ChkJctNum(Me, ErrorFlag)
            End If
        End If
        CheckSpecWinPressure(Me.TXT_InitialPressure, Me.CMB_InitialPressureUnits, "Initial pressure", ErrorFlag, Me.OPT_InitialPressure_Pressure.Checked)
        CheckSpecWinTemperature(Me.TXT_InitialTemperature, Me.CMB_InitialTemperatureUnits, ErrorFlag)
        'Surface pressure'
        CheckSpecWinPressure(Me.TXT_SurfacePressure, Me.CMB_SurfacePressureUnits, "Surface pressure", ErrorFlag, True)
        ' The five geometry fields below are checked against the same limits and share one
        ' ErrorFlag.
        Call CheckParameterMagnitude(Me.TXT_NotchWidth, "Notch Width", 0.0#, magnitudeValueTypeEnum.GreaterThanOrEqualTo, 1.0#, magnitudeValueTypeEnum.GreaterThan, ErrorFlag, False)
        Call CheckParameterMagnitude(Me.TXT_ChannelWidth, "Channel Width", 0.0#, magnitudeValueTypeEnum.GreaterThanOrEqualTo, 1.0#, magnitudeValueTypeEnum.GreaterThan, ErrorFlag, False)
        Call CheckParameterMagnitude(Me.TXT_UpstreamArea, "Upstream Area", 0.0#, magnitudeValueTypeEnum.GreaterThanOrEqualTo, 1.0#, magnitudeValueTypeEnum.GreaterThan, ErrorFlag, False)
        Call CheckParameterMagnitude(Me.TXT_UpstreamWeirHeight, "Weir Height", 0.0#, magnitudeValueTypeEnum.GreaterThanOrEqualTo, 1.0#, magnitudeValueTypeEnum.GreaterThan, ErrorFlag, False)
        Call CheckParameterMagnitude(Me.TXT_DownstreamArea, "Downstream Area", 0.0#, magnitudeValueTypeEnum.GreaterThanOrEqualTo, 1.0#, magnitudeValueTypeEnum.GreaterThan, ErrorFlag, False)
        If Me.CloseFormFlag = False Then ErrorFlag = True
        If ErrorFlag = True Then DataOnCloseOK = False
    End Function

    ''' <summary>
    ''' Double-clicking the form does the same as pressing F2, toggling highlighting.
    ''' </summary>
    Private Sub WeirForm_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        WeirForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
    End Sub
    ''' <summary>
    ''' Replaces FormJctObj with a new temporary junction of type 28, so no edits carry over from an
    ''' earlier junction.
    ''' </summary>
    Private Sub SetFormObj()
        Me.FormJctObj = Nothing
        Me.FormJctObj = New CJctCommon
        Me.FormJctObj.InitializeJctType(28)
        Me.FormJctObj.ThisIsATempObj = True
    End Sub
    ''' <summary>
    ''' F2 toggles field highlighting, F5 jumps to a neighbouring junction and F1 opens help.
    ''' </summary>
    Private Sub WeirForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim keyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim HighlightColor As System.Drawing.Color
        Dim TempColor As System.Drawing.Color

        If keyCode = 113 Then 'F2 Key'
            HighlightOn = Not HighlightOn
            ' Called when the form's highlight state differs from the global
            ' ParameterData.Highlight setting.
            If HighlightOn Xor COMPDATA.ParameterData.Highlight Then
                FORMMDI.MNU_OptionsHighlight(True)
            End If
            ' When on, editable fields get the highlight color and fields disabled by their
            ' options get Control. When off, text boxes go back to Window and the pipe labels to
            ' Control.
            If HighlightOn = True Then
                HighlightColor = GetHighlightColor()
                TempColor = HighlightColor
                ' The downstream pipe label is not highlighted for an infinite downstream area,
                ' because SetConnectedPipeLabels shows it as "None" and disabled in that case.
                If Me.OPT_DownstreamArea_Infinite.Checked = True Then
                    Me.LBL_ConnectedPipe_Downstream.BackColor = System.Drawing.SystemColors.Control
                Else
                    Me.LBL_ConnectedPipe_Downstream.BackColor = HighlightColor
                End If
            Else
                HighlightColor = System.Drawing.SystemColors.Window
                TempColor = System.Drawing.SystemColors.Control
                Me.LBL_ConnectedPipe_Downstream.BackColor = TempColor
            End If
            Me.LBL_ConnectedPipe_Upstream.BackColor = TempColor
            Me.TXT_Elevation.BackColor = HighlightColor
            If Me.CHK_ElevationSame.CheckState = CheckState.Unchecked Then
                Me.TXT_ElevationOut.BackColor = HighlightColor
            Else
                Me.TXT_ElevationOut.BackColor = System.Drawing.SystemColors.Control
            End If
            Me.TXT_Elevation.BackColor = HighlightColor
            Me.TXT_SurfacePressure.BackColor = HighlightColor
            Me.TXT_NotchElevation.BackColor = HighlightColor
            Me.TXT_NotchWidth.BackColor = HighlightColor
            Me.TXT_ChannelWidth.BackColor = HighlightColor
            If Me.OPT_UpstreamArea_Constant.Checked = True Then
                Me.TXT_UpstreamArea.BackColor = HighlightColor
            Else
                Me.TXT_UpstreamArea.BackColor = System.Drawing.SystemColors.Control
            End If
            If Me.OPT_DownstreamArea_Constant.Checked = True Then
                Me.TXT_DownstreamArea.BackColor = HighlightColor
            Else
                Me.TXT_DownstreamArea.BackColor = System.Drawing.SystemColors.Control
            End If
            If Me.CHK_ReferencePressure.CheckState = CheckState.Checked Then
                Me.TXT_ReferencePressure.BackColor = HighlightColor
            Else
                Me.TXT_ReferencePressure.BackColor = System.Drawing.SystemColors.Control
            End If
        ElseIf eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
        ElseIf keyCode = 116 And GlobalMod.MaxJctIndex > 1 And Me.FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then
            Select Case eventArgs.Modifiers
                Case System.Windows.Forms.Keys.Control
                    Me.JumpToJctIndex = FindNextJct(-Me.CurrentJctIndex, False)
                Case System.Windows.Forms.Keys.Shift
                    Me.JumpToJctIndex = FindNextJct(Me.CurrentJctIndex, True)
                Case System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control
                    Me.JumpToJctIndex = FindNextJct(-Me.CurrentJctIndex, True)
                Case Else
                    Me.JumpToJctIndex = FindNextJct(Me.CurrentJctIndex, False)
            End Select
            BTN_Jump_Click(Me.BTN_Jump, New System.EventArgs())
            keyCode = 0
        ElseIf keyCode = 112 Then 'F1 Key
            BTN_Help_Click(Me.BTN_Help, New System.EventArgs())
            keyCode = 0
        End If
    End Sub
    ''' <summary>
    ''' Must run before the form is shown: WeirForm_Load builds its entry snapshots from the
    ''' FormJctObj created here and filled by New_JctLoad.
    ''' </summary>
    Private Sub SetupFormBeforeLoad()
        Me.IML_WeirTypes.Images.Clear()
        Me.IML_WeirTypes.Images.Add(My.Resources.WeirJctWeirTypes00)
        Me.IML_WeirTypes.Images.Add(My.Resources.WeirJctWeirTypes01)
        Me.IML_WeirTypes.Images.Add(My.Resources.WeirJctWeirTypes02)
        Me.Cancelled = False
        Me.JumpToJctIndex = 0
        Me.JumpToPipeIndex = 0
        Call Me.SetFormObj()
        Me.LBL_ConnectedPipe_Upstream.Text = "None"
        Me.LBL_ConnectedPipe_Downstream.Text = "None"
        Me.FormUsage = specwinUsageEnum.specwinUsageNormal

        SetTabIconImages()
        Me.TAB_Specs.ImageList = TabIcons
        Call SetFormStyles(Me, 0)
        ' LoadFlag is raised while the combos are filled so their change handlers ignore the new
        ' items.
        Me.LoadFlag = True
        With Me.CMB_WeirType
            .BindStart()
            ' Each item stores its enum value alongside its display text.
            .AFTListAdd(GetWeirTypeText(WeirTypeEnum.RectangularSharp), WeirTypeEnum.RectangularSharp)
            .AFTListAdd(GetWeirTypeText(WeirTypeEnum.VNotchSharp), WeirTypeEnum.VNotchSharp)
            .AFTListAdd(GetWeirTypeText(WeirTypeEnum.Cipolletti), WeirTypeEnum.Cipolletti)
            .BindEnd()
        End With
        With Me.CMB_NumContractions
            .BindStart()
            .AFTListAdd("0", 0)
            .AFTListAdd("1", 1)
            .AFTListAdd("2", 2)
            .BindEnd()
        End With
        Me.LoadFlag = False
        Call Me.ArrangeForm()
        Call Me.New_JctLoad()
        Me.TAB_Specs.SelectedTab = Me.TAB_WeirModel
        Me.TAB_Transient.TabVisible = False
        Me.TAB_Event_FirstEvent.Image = My.Resources.aft16_Flag_Blue
        Me.TAB_Event_SecondEvent.Image = My.Resources.aft16_Flag_Green
        Me.TAB_TransientData_FirstTransient.Image = My.Resources.aft16_Flag_Blue
        Me.TAB_TransientData_SecondTransient.Image = My.Resources.aft16_Flag_Green
        Me.TAB_Event.SelectedIndex = 0
        Me.TAB_TransientData.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' An infinite downstream area means no downstream pipe, so that label shows "None" and is
    ''' disabled; otherwise both labels are enabled again.
    ''' </summary>
    Private Sub SetConnectedPipeLabels()
        If EXE_Mode Then On Error Resume Next
        SetPipeLabels(Me, True)
        If Me.OPT_DownstreamArea_Infinite.Checked = True Then
            Me.LBL_ConnectedPipe_Downstream.Text = "None"
            Me.LBL_ConnectedPipe_Downstream.Enabled = False
            Me.LBL_DownstreamPipe.Enabled = False
        Else
            Me.LBL_ConnectedPipe_Downstream.Enabled = True
            Me.LBL_DownstreamPipe.Enabled = True
        End If
    End Sub
   
    ''' <summary>
    ''' The two build strings saved here are the baseline UnloadJctData uses to judge which changes
    ''' affect saved state and output.
    ''' </summary>
    Private Sub WeirForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        SuppressClearOutput = True
        Me.FullBuildStringUponFormEntry = Me.FormJctObj.BuildData(False, False)
        Me.OutputDependentBuildStringUponEntry = Me.FormJctObj.BuildData(False, True)
    End Sub
End Class
