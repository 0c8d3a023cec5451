Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class JetPumpForm
    Inherits System.Windows.Forms.Form
    Implements JUNCTION.iCommonJunctionForm

    'this store the junction object for this form.

#Region "Global variables for this form"
#End Region
    ''' <summary>
    ''' The tab icon shows when the design factor text is anything but exactly "1", so "1.0" or " 1"
    ''' also marks it, or when Closed is selected.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()
        With Me.TAB_Optional
            .Text = Me.TAB_Optional.Text.Trim()

            'Check For Design Factor
            If Not (Me.TXT_DesignFactorJct.Text = "1") Or (Me.OPT_SpecialCondition_Closed.Checked = True) Then
                .ImageIndex = 4
            Else
                ' -1 clears the tab icon.
                .ImageIndex = -1
            End If
        End With

    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        Dim tagValue As String

        tagValue = LBL_ConnectedPipe_Downstream.Text

        ' Under Option Compare Text this match ignores case, so "none" also exits.
        If (tagValue = "None") Then
            Exit Sub
        End If

        ' The label holds the pipe's tag number, which is converted to an index before jumping.
        ' With False as the second argument, CInteger is asked not to raise an error on bad text.
        JumpToPipeIndex = WORKMOD.PipeIndexFromTag(Common.CInteger(tagValue, False))

        ' Calling the button handler directly makes a label double-click take the same path as
        ' pressing Jump.
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        Dim tagValue As String

        tagValue = LBL_ConnectedPipe_Upstream.Text

        If (tagValue = "None") Then Exit Sub

        JumpToPipeIndex = WORKMOD.PipeIndexFromTag(Common.CInteger(tagValue, False))
        BTN_Jump_Click(Me.BTN_Jump, New System.EventArgs())
    End Sub

    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged

        ' With All or DoNotInclude, the cost database controls are always disabled. They are
        ' enabled only under CostReportOnly with monetary cost data.
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False

        ' All three cost handlers end in this same chain. It reads which button is checked now
        ' rather than the sender, so it gives the same result whichever handler fires.
        If (Me.OPT_IncludeCost_DoNotInclude.Checked = True) Then
            'no cost from any source - do not return any cost
            JUNCTION.CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf (Me.OPT_IncludeCost_CostReportOnly.Checked = True) Then
            'report cost, but do not include in optimization
            JUNCTION.CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf (Me.OPT_IncludeCost_All.Checked = True) Then
            'include the cost in the optimization
            JUNCTION.CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If

    End Sub
    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged

        ''We are currently reporting.  Enable the LINE COSTS TAB
        If (Optimization.CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary) Then
            Me.LBL_CostDBDesc.Enabled = True
            Me.LST_CostsInfo.Enabled = True
            Me.BTN_SetJctCost.Enabled = True

        Else
            Me.LBL_CostDBDesc.Enabled = False
            Me.LST_CostsInfo.Enabled = False
            Me.BTN_SetJctCost.Enabled = False

        End If

        If (Me.OPT_IncludeCost_DoNotInclude.Checked = True) Then
            'no cost from any source - do not return any cost
            JUNCTION.CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf (Me.OPT_IncludeCost_CostReportOnly.Checked = True) Then
            'report cost, but do not include in optimization
            JUNCTION.CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf (Me.OPT_IncludeCost_All.Checked = True) Then
            'include the cost in the optimization
            JUNCTION.CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If
    End Sub
    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged

        ''We are NOT reporting - Disable the LINE COSTS TAB
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False

        If (Me.OPT_IncludeCost_DoNotInclude.Checked = True) Then
            'no cost from any source - do not return any cost
            JUNCTION.CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf (Me.OPT_IncludeCost_CostReportOnly.Checked = True) Then
            'report cost, but do not include in optimization
            JUNCTION.CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf (Me.OPT_IncludeCost_All.Checked = True) Then
            'include the cost in the optimization
            JUNCTION.CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If

    End Sub

    Private Sub OPT_InitialPressure_Head_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        ' 0 selects head units and 1 selects pressure units for the initial pressure list.
        JUNCTION.LoadInitialPressureUnits(0, Me.CMB_InitialPressureUnits, False)
    End Sub

    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        JUNCTION.LoadInitialPressureUnits(1, Me.CMB_InitialPressureUnits, False)
    End Sub

    Private Sub OPT_SupplyFlowType_Mass_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_SupplyFlowType_Mass.CheckedChanged

        'Care must sequence each unit system independedly
        If Not (LoadFlag) Then
            ' Existing custom values are checked before the unit list under them is replaced.
            JUNCTION.ChkCustomVal(Me.CMB_CustomList)

        End If

        ''Load data in the units system - Mass RatrFlow 
        UNITS.Load_MassFlowRate_Units(Me.CMB_SupplyFlowUnits)

    End Sub
    Private Sub OPT_SupplyFlowType_Volumetric_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_SupplyFlowType_Volumetric.CheckedChanged

        'Care must sequence each unit system independedly
        If Not (LoadFlag) Then
            JUNCTION.ChkCustomVal(Me.CMB_CustomList)
        End If

        UNITS.Load_VolumetricFlowRate_Units(Me.CMB_SupplyFlowUnits)

    End Sub

    ''' <summary>
    ''' Supply pressure given as head is a length, so the length unit list is loaded instead of
    ''' pressure units.
    ''' </summary>
    Private Sub OPT_SupplyPressureType_Head_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_SupplyPressureType_Head.CheckedChanged

        'Care must sequence each unit system independedly
        If Not (LoadFlag) Then
            JUNCTION.ChkCustomVal(Me.CMB_CustomList)
        End If

        ''Load data in the units system - Pressure
        UNITS.Load_Length_Units(Me.CMB_SupplyPressureUnits)

    End Sub
    Private Sub OPT_SupplyPressureType_Pressure_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_SupplyPressureType_Pressure.CheckedChanged

        'Care must sequence each unit system independedly
        If Not (LoadFlag) Then
            JUNCTION.ChkCustomVal(Me.CMB_CustomList)
        End If

        ''Load data in the units system - Pressure
        UNITS.Load_Pressure_Units(Me.CMB_SupplyPressureUnits)

    End Sub


    ''' <summary>
    ''' Only the right button shows the pop-up. It stays up while the button is held and MouseUp
    ''' hides it.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
        'Display the flyover window for that pipe
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            ' CInt throws when the label is not a number, for example "None". The empty Catch then
            ' means no pop-up is shown.
            Try

                Dim PipeID As Integer
                ' Here the label number is passed as is, without going through PipeIndexFromTag.
                PipeID = CInt(LBL_ConnectedPipe_Downstream.Text)
                WORKMOD.globalToolTipShow(objtypesEnum.objtypePipe, PipeID, LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch exc As Exception
            End Try
        End If

    End Sub

    Private Sub LBL_DownstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
        ''Hide the flyover window for that pipe
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub

    Private Sub LBL_UpstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
        'Display the flyover window for that pipe
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            Try

                Dim PipeID As Integer
                PipeID = CInt(LBL_ConnectedPipe_Upstream.Text)
                WORKMOD.globalToolTipShow(objtypesEnum.objtypePipe, PipeID, LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch exc As Exception
            End Try
        End If

    End Sub

    Private Sub LBL_UpstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
        ''Hide the flyover window for that pipe
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
        'Display the flyover window for that pipe
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            Try

                Dim PipeID As Integer
                PipeID = CInt(LBL_ConnectedPipe_Downstream.Text)
                WORKMOD.globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch exc As Exception

            End Try
        End If

    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
        ''Hide the flyover window for that pipe
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If


    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
        'Display the flyover window for that pipe
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            Try

                Dim PipeID As Integer
                PipeID = CInt(LBL_ConnectedPipe_Upstream.Text)
                WORKMOD.globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)

            Catch exc As Exception

            End Try
        End If

    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
        ''Hide the flyover window for that pipe
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub

    Private Sub JetPumpForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Common.SetFonts(Me)

        GlobalMod.SuppressClearOutput = True

        'this builds the data object from the forms string data
        Me.FullBuildStringUponFormEntry = CStr(Me.FormJctObj.BuildData(False, False))

        'this builds the data object from the forms string data
        Me.OutputDependentBuildStringUponEntry = CStr(Me.FormJctObj.BuildData(False, True)) 'include form data and output data
    End Sub

#Region "Design Alert Code"
    ''' <summary>
    ''' ItemCheck fires before the list applies the change, so the new state must come from
    ''' e.NewValue rather than from the list itself.
    ''' </summary>
    Private Sub LST_DesignAlerts_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
        Dim DA, DAIndex As Integer
        Dim SetToChecked As Boolean

        ' A negative index arrives while the list is being loaded and is ignored.
        If e.Index < 0 Then Exit Sub 'called during loadlistbox

        DA = CType(LST_DesignAlerts.Items(e.Index), RENVEVIAListItem).Value
        ' NewValue is a CheckState, so anything other than Unchecked (0) counts as checked,
        ' Indeterminate included.
        SetToChecked = (e.NewValue <> 0)

        'Store new AlertID
        DAIndex = COMPDATA.DesignAlertMgr.GetDAIndexFromSetID(DA)

        ' Only indices above zero are written to the junction. Anything else is ignored, but the
        ' tab icon is still refreshed.
        If (DAIndex > 0) Then
            ' Usage is stored on JctObj(CurrentJctIndex), not on FormJctObj.
            JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DAIndex, SetToChecked)
        End If

        ' Because ItemCheck runs before the change, the list does not yet show the new check state
        ' when this runs.
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged

        CheckDesignAlertsOnTab()


    End Sub

    Private Sub BTN_DAAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DAAll.Click
        ' -1 is passed for All. None and Invert pass 0 and 1.
        ListSelect(-1, Me.LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DANone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DANone.Click
        ListSelect(0, Me.LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DAInvert.Click
        ListSelect(1, Me.LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAManager_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DAManager.Click

        ' ShowDialog is modal, so the list is refilled only after the manager closes.
        Dim Frm As New DesignAlertMgrFrm
        Dim DAIndex, i As Integer

        Frm.HideObjectList = True
        Frm.ShowDialog(Me) 'launch

        'fill list from array
        DesignAlertMgr.FillDesignAlertCheckedList(Me.LST_DesignAlerts, 1)

        'Check user checks
        If (CurrentJctIndex > 0) Then
            ' Design alert values are 1-based, running from 1 to NumDesignAlerts.
            For i = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                DAIndex = Common.Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex).DesignAlertVals(i))
                ' SetItemChecked raises ItemCheck, so each re-check here also passes through
                ' UpdateDesignAlertUsage with SetToChecked True. Stored values that are no longer
                ' in the refilled list are skipped.
                If DAIndex >= 0 Then LST_DesignAlerts.SetItemChecked(DAIndex, True)
            Next i
        End If

        CheckDesignAlertsOnTab()


    End Sub

#End Region

End Class
