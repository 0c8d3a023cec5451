' Runs the specification dialog for a jet pump junction. It loads a working copy of a junction
' into the controls, validates the edits and writes them back. SetupFormBeforeLoad calls
' New_JctLoad, which copies either the junction at CurrentJctIndex or the template at index 0 into
' FormJctObj. New_JctLoad then fills the unit lists and combos, calls Load_JetPumpData to fill the
' controls, and applies highlighting through a synthetic F2 key press. On close, UnloadJctData
' runs DataOnCloseOK, then Transfer_JetPump_Data moves control values into FormJctObj, and only
' then is FormJctObj copied back into the shared JctObj array. CurrentJctIndex, FormUsage,
' LoadFlag, CloseFormFlag and HighlightOn are shared across these steps.
#Region " Imports "

Imports System.Windows.Forms
Imports System.Drawing

#End Region ' Imports

Partial Friend Class JetPumpForm
	Inherits System.Windows.Forms.Form
	Implements JUNCTION.iCommonJunctionForm

#Region "DataOnClose Functions"
    
''' <summary>
''' Returns -1 when validation passes and 0 when any check reports a problem. UnloadJctData treats 0
''' as a reason to keep the form open and transfer nothing.
''' </summary>
Private Function DataOnCloseOK() As Integer

	' Error trapping is switched on only in EXE mode; otherwise a runtime error here propagates to
	' the caller.
	If EXE_Mode Then
		On Error GoTo DataOnCloseOKError
	End If

	Dim JctEditError As Boolean

	DataOnCloseOK = -1
    
	' Set CloseFormFlag as true
	CloseFormFlag = True
	' CloseFormFlag is set True before the checks so that a helper which clears it during
	' validation can be detected afterwards.
	JctEditError = False
    
	' Only a real junction (index above 0) has a number to check; in global edit the number box is
	' blank and disabled by SetGlblEdt. An empty box is refilled with the stored number instead of
	' being reported as an error.
	If CurrentJctIndex > 0 Then
		If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
			TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
		Else
			ChkJctNum(Me, JctEditError)
		End If
	End If
    
    
	CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial pressure", JctEditError, OPT_InitialPressure_Pressure.Checked)
	CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, JctEditError)
	' Each ratio, the supply flow and the design factor must be greater than 0. The same "Pressure
	' Ratio" label is passed for both the max-flow and the zero-flow pressure ratio.
	CheckParameterMagnitude(TXT_MaxFlow, "Flow Ratio", 0.0!, magnitudeValueTypeEnum.magvaluetypeIsGreaterThan, 0.0!, magnitudeValueTypeEnum.magvaluetypeCannotBeNegative, JctEditError, False)
	CheckParameterMagnitude(TXT_PMaxFlow, "Pressure Ratio", 0.0!, magnitudeValueTypeEnum.magvaluetypeIsGreaterThan, 0.0!, magnitudeValueTypeEnum.magvaluetypeCannotBeNegative, JctEditError, False)
	CheckParameterMagnitude(TXT_PZeroFlow, "Pressure Ratio", 0.0!, magnitudeValueTypeEnum.magvaluetypeIsGreaterThan, 0.0!, magnitudeValueTypeEnum.magvaluetypeCannotBeNegative, JctEditError, False)
	CheckParameterMagnitude(TXT_SupplyFlow, "Supply Flow Rate", 0.0!, magnitudeValueTypeEnum.magvaluetypeIsGreaterThan, 0.0!, magnitudeValueTypeEnum.magvaluetypeCannotBeNegative, JctEditError, False)
	CheckSpecWinTemperature(TXT_SupplyTemp, CMB_SupplyTempUnits, JctEditError)
	CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0.0!, magnitudeValueTypeEnum.magvaluetypeIsGreaterThan, 0.0!, magnitudeValueTypeEnum.magvaluetypeCannotBeNegative, JctEditError, False)

	' Supply pressure is checked only when it is entered as a pressure; a head value skips this
	' check.
	If OPT_SupplyPressureType_Pressure.Checked Then
		CheckSpecWinPressure(TXT_SupplyPressure, CMB_SupplyPressureUnits, "supply pressure", JctEditError, OPT_SupplyPressureType_Pressure.Checked)
	End If

	' A False CloseFormFlag here means a helper cleared it during validation, and that is treated
	' as an edit error as well.
	If CloseFormFlag = False Then JctEditError = True
	If JctEditError Then
		DataOnCloseOK = 0
	End If
    
	Exit Function

DataOnCloseOKError: 
	LogError("JCT_JET", "DataOnCloseOK", Err.Number, Err.Description, Err.Source)
	Exit Function
End Function
#End Region 'DataOnClose Functions

	''' <summary>
	''' A double-click on the form background acts like pressing F2, toggling field highlighting.
	''' </summary>
	Private Sub JetPumpForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
		Call JetPumpForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
	End Sub

	''' <summary>
	''' The icon size combo is usable only while the default-size box is unchecked. Unchecking
	''' preselects the workspace default index; any exception from setting that index is swallowed,
	''' so the previous selection stays.
	''' </summary>
	Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
		LBL_IconSize.Enabled = Not CBoolean(ToSTR(CHK_DefaultIconSize.CheckState))
		CMB_IconSize.Enabled = LBL_IconSize.Enabled
		If CHK_DefaultIconSize.CheckState = CheckState.Unchecked Then
			Try
				CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
			Catch ex As System.Exception
			End Try
		End If
	End Sub
	''' <summary>
	''' Handles F2 (highlight toggle), F5 with modifiers (jump to another junction) and F1 (help).
	''' It is also called directly with synthetic F2 events from New_JctLoad, ToggleHighlightTwice
	''' and the double-click handler.
	''' </summary>
	Private Sub JetPumpForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		' Keys.Shift, Keys.Control and Keys.Alt are &H10000, &H20000 and &H40000, so integer
		' division by &H10000 leaves the modifier bits as 1, 2 and 4; for example, Ctrl+Shift
		' gives 3.
		Dim KeyData As Integer = eventArgs.KeyData \ &H10000

		Dim TextBackColor As System.Drawing.Color
		Dim BackColor As System.Drawing.Color
		If KeyCode = System.Windows.Forms.Keys.F2 Then
			' HighlightOn follows the VB convention where True is -1, so Not -1 is 0 and Not 0 is
			' -1. Any other value, such as 1, becomes -2, falls into the Else branch and is reset
			' to 0.
			HighlightOn = Not HighlightOn
			If HighlightOn <> ParameterData.Highlight Then
				FORMMDI.MNU_OptionsHighlight(True)
			End If

			' When highlighting is on, text boxes and the connected-pipe labels get the highlight
			' colour; when it is off, boxes return to the Window colour and labels to the Control
			' colour.
			If HighlightOn = -1 Then
				TextBackColor = GetHighlightColor()
				BackColor = TextBackColor
			Else
				HighlightOn = 0
				TextBackColor = System.Drawing.SystemColors.Window
				BackColor = System.Drawing.SystemColors.Control
			End If

			LBL_ConnectedPipe_Upstream.BackColor = BackColor
			LBL_ConnectedPipe_Downstream.BackColor = BackColor

			TXT_Elevation.BackColor = TextBackColor
			' The outlet elevation box takes the highlight only while the same-elevation option is
			' unchecked; otherwise it keeps the Control colour in both states.
			If CheckState.Unchecked = CHK_ElevationSame.CheckState Then
				TXT_ElevationOut.BackColor = TextBackColor
			Else
				TXT_ElevationOut.BackColor = System.Drawing.SystemColors.Control
			End If

			TXT_SupplyPressure.BackColor = TextBackColor
			' Supply temperature is highlighted only when heat transfer is modelled, matching
			' Load_JetPumpData, which disables the temperature frame otherwise.
			If IsHeatTransferModeled() Then
				TXT_SupplyTemp.BackColor = TextBackColor
			End If
			TXT_SupplyFlow.BackColor = TextBackColor

			TXT_PZeroFlow.BackColor = TextBackColor
			TXT_PMaxFlow.BackColor = TextBackColor
			TXT_MaxFlow.BackColor = TextBackColor

		ElseIf (eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K) Then
			'Do nothing this gets handled in the Menu
		ElseIf (KeyCode = System.Windows.Forms.Keys.F5 And MaxJctIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump) Then
			' Ctrl passes the negated current index with False, Shift passes the index with True,
			' and Ctrl+Shift passes the negated index with True. Plain F5 passes the index with
			' False. The result goes into JumpToJctIndex, and BTN_Jump_Click performs the jump.
			Select Case eventArgs.Modifiers
				Case System.Windows.Forms.Keys.Control
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
				Case System.Windows.Forms.Keys.Shift
					JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
				Case System.Windows.Forms.Keys.Shift + System.Windows.Forms.Keys.Control 'Go back and start at the end if we went past it
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
				Case Else
					JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
			End Select

			Call BTN_Jump_Click(BTN_Jump, New System.EventArgs())
			KeyCode = 0
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
			Call BTN_Help_Click(BTN_Help, New System.EventArgs())
			KeyCode = 0
		End If
	End Sub

	''' <summary>
	''' Resets the cancel flag and both jump targets to 0, meaning no jump is pending. It then
	''' builds the tab icons, arranges the layout and loads the junction data through New_JctLoad.
	''' </summary>
	Private Sub SetupFormBeforeLoad()
		'Cancelled used for New Jct.
		'Will be set to true if user presses Cancel instead of Accept.
		Cancelled = False
		JumpToJctIndex = 0
		JumpToPipeIndex = 0
		Me.ForeColor = System.Drawing.SystemColors.WindowText
        
		SetFormObj()

		SetTabIconImages()
		TAB_Specs.ImageList = TabIcons

		ArrangeForm()

		New_JctLoad()
    
	End Sub


#Region "Load Functions"
    
''' <summary>
''' Fills the controls from FormJctObj.JJetPump, which New_JctLoad has already copied. It runs after
''' Load_Units, which fills the temperature unit lists selected below.
''' </summary>
Private Sub Load_JetPumpData()
	If EXE_Mode Then
		On Error GoTo ErrHandler
	End If

	Dim AlertIndex As Integer
	Dim i As Integer

    Call SetupJctName(Me)
     
	' Pipe labels are filled only for a real junction; in global edit, SetGlblEdt sets them to
	' "None".
	If (CurrentJctIndex > 0) Then Call SetConnectedPipeLabels()

	' Set custom combobox for Pump junctions
    OriginalCustomData = ""
	' OriginalCustomData holds the custom data as it was on entry and stays empty when there is no
	' custom name. Transfer_JetPump_Data passes it to BuildJctTypeScenarioData alongside the
	' edited data.
	If Not EmptyString(FormJctObj.CustomName) Then
		Call SetCustomCombo(Me)
        OriginalCustomData = FormJctObj.JJetPump.BuildJctTypeData(True)
	End If
    
	' Set options for the Supply flow type
	With FormJctObj.JJetPump
		' Each option is checked and its CheckedChanged handler is then called directly.
		' CheckedChanged does not fire when a radio button is already checked, so the direct call
		' makes the handler's work happen every time.
		Select Case .SupplyFlowType
			Case SuppliedFlowTypeEnum.suppliedflowVolumetric
				OPT_SupplyFlowType_Volumetric.Checked = True
				OPT_SupplyFlowType_Volumetric_CheckedChanged(OPT_SupplyFlowType_Volumetric, New System.EventArgs())
			Case SuppliedFlowTypeEnum.suppliedflowMass
				OPT_SupplyFlowType_Mass.Checked = True
				OPT_SupplyFlowType_Mass_CheckedChanged(OPT_SupplyFlowType_Mass, New System.EventArgs())
		End Select

		Select Case .SupplyPressureType
            Case SuppliedPressureTypeEnum.suppliedpressureHead
                OPT_SupplyPressureType_Head.Checked = True
                OPT_SupplyPressureType_Head_CheckedChanged(OPT_SupplyPressureType_Head, New System.EventArgs())
            Case SuppliedPressureTypeEnum.suppliedpressurePressure
                OPT_SupplyPressureType_Pressure.Checked = True
                OPT_SupplyPressureType_Pressure_CheckedChanged(OPT_SupplyPressureType_Pressure, New System.EventArgs())
            End Select

		' The boxes are blanked first, and only values above 0 are shown. A stored -1, which
		' Transfer_JetPump_Data writes for an empty box, therefore shows as blank, while 1.5 shows
		' as "1.5".
		TXT_PZeroFlow.Text = ""
		TXT_PMaxFlow.Text = ""
		TXT_MaxFlow.Text = ""
		TXT_SupplyTemp.Text = ""
        	
		' Set Properties and options
		If (.PRatioZeroFlowRatio > 0.0!) Then TXT_PZeroFlow.Text = ToSTR(.PRatioZeroFlowRatio) Else TXT_PZeroFlow.Text = "" 'Note: C1 changes empty values to 0
		If (.PRatioMaxFlowRatio > 0.0!) Then TXT_PMaxFlow.Text = ToSTR(.PRatioMaxFlowRatio) Else TXT_PMaxFlow.Text = "" 'Note: C1 changes empty values to 0
		If (.MaxFlowRatio > 0.0!) Then TXT_MaxFlow.Text = ToSTR(.MaxFlowRatio) Else TXT_MaxFlow.Text = "" 'Note: C1 changes empty values to 0
	
		' Set Supply flow options and values.
		Select Case .SupplyFlowType
			Case SuppliedFlowTypeEnum.suppliedflowVolumetric
				OPT_SupplyFlowType_Volumetric.Checked = True
				OPT_SupplyFlowType_Volumetric_CheckedChanged(OPT_SupplyFlowType_Volumetric, New System.EventArgs())
			Case SuppliedFlowTypeEnum.suppliedflowMass
				OPT_SupplyFlowType_Mass.Checked = True
				OPT_SupplyFlowType_Mass_CheckedChanged(OPT_SupplyFlowType_Mass, New System.EventArgs())
		End Select
        		
		TXT_SupplyFlow.Text = ""
		' A value is shown only when its stored units exist and can be selected in the combo.
		' Otherwise the box stays empty, so a number never appears against the wrong unit.
		If UnitsExist(.SupplyFlowUnits) Then
			If Change_ComboBox_ListIndex(CMB_SupplyFlowUnits, .SupplyFlowUnits, False, False, False) Then
				TXT_SupplyFlow.Text = ToSTR(.SupplyFlow)
			End If
		End If
        		
		Select Case .SupplyPressureType
			Case SuppliedPressureTypeEnum.suppliedpressureHead
				OPT_SupplyPressureType_Head.Checked = True
				OPT_SupplyPressureType_Head_CheckedChanged(OPT_SupplyPressureType_Head, New System.EventArgs())
			Case SuppliedPressureTypeEnum.suppliedpressurePressure
				OPT_SupplyPressureType_Pressure.Checked = True
				OPT_SupplyPressureType_Pressure_CheckedChanged(OPT_SupplyPressureType_Pressure, New System.EventArgs())
		End Select
		TXT_SupplyPressure.Text = ""
		If UnitsExist(.SupplyPressureUnits) Then
			If Change_ComboBox_ListIndex(CMB_SupplyPressureUnits, .SupplyPressureUnits, False, False, False) Then
				TXT_SupplyPressure.Text = ToSTR(.SupplyPressure)
			End If
		End If
        		
		'only display supply temperature for temperature transport
		If IsHeatTransferModeled() Then
			TXT_SupplyTemp.Text = ""
			If UnitsExist(.SupplyTemperatureUnits) Then
				If Change_ComboBox_ListIndex(CMB_SupplyTempUnits, .SupplyTemperatureUnits, False, False, False) Then
					TXT_SupplyTemp.Text = ToSTR(.SupplyTemperature)
				End If
			End If
		Else
			EnableControlsInContainer(Me, FRM_Temp, False, False, True)
			FRM_Temp.Enabled = False
		End If
		' OptimizeFlag 0 maps to Do Not Include and 2 to Cost Report Only. Flag 3 selects Cost
		' Report Only only when automated sizing is used nowhere; otherwise, and for any other
		' flag value, all options stay cleared.
		Call ClearOptions(FRM_Sizing)
		Select Case .OptimizeFlag
			Case 0
				OPT_IncludeCost_DoNotInclude.Checked = True
			Case 2
				OPT_IncludeCost_CostReportOnly.Checked = True
			Case 3
				If Not IsAutomatedSizingUsedAny() Then OPT_IncludeCost_CostReportOnly.Checked = True
		End Select
		FillJctCostInfo(LST_CostsInfo, FormJctObj)
	End With
    
	With FormJctObj
		'Build DesignAlert ArrayList. Also, count and store the number
		' of user defined design alerts after the first on entry.
		NumSaveDAIDs = .NumDesignAlerts
		' SaveDAIDs is a 1-based copy of the alert IDs present on entry, so element 0 is unused.
		ReDim SaveDAIDs(NumSaveDAIDs)
		For i = 1 To .NumDesignAlerts
			SaveDAIDs(i) = .DesignAlert(i)
		Next i
        
		'Now, fill the DesignAlert combo box and set the selected alert.
		DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)
		For i = 1 To .NumDesignAlerts
			' Only alerts of version 2 or later are checked in the list. Earlier alerts remain in
			' SaveDAIDs but unchecked, and Transfer_JetPump_Data rebuilds every alert from the
			' checked items as version 2.
			If .DesignAlertVersion(i) >= 2 Then
				AlertIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlert(i))
				If AlertIndex >= 0 Then LST_DesignAlerts.SetItemChecked(AlertIndex, True)
			End If
		Next i
	End With
    
	Call LoadCommonJctData(Me)
	Call CheckOptionalDataOnTab()
	Call CheckDesignAlertsOnTab()

	Exit Sub
    
ErrHandler: 
    
	LogError("JCT_JET", "Load_JetPumpData")
    
    
End Sub
#End Region 'Load Functions

#Region "Transfer Functions"
    
''' <summary>
''' Maps the cost options back to OptimizeFlag values 0, 2 and 3, the inverse of Load_JetPumpData.
''' If no option is checked, the flag keeps its previous value.
''' </summary>
Private Sub TransferOptimizationData()
	If EXE_Mode Then
		On Error GoTo ErrHandler
	End If
    
	With FormJctObj.JJetPump
		' Set optimization options.
		If OPT_IncludeCost_DoNotInclude.Checked Then
			.OptimizeFlag = 0
		ElseIf OPT_IncludeCost_CostReportOnly.Checked Then 
			.OptimizeFlag = 2
		ElseIf OPT_IncludeCost_All.Checked Then
			.OptimizeFlag = 3
		End If
	End With
    
	Exit Sub
    
ErrHandler: 
	LogError("JCT_JET", "TransferOptimizationData")
    
    
End Sub
#End Region 'Transfer Functions

#Region "Load Units"
    
Private Sub Load_Units()
    
	Call Load_Temperature_Units(CMB_InitialTemperatureUnits)
	Call Load_Temperature_Units(CMB_SupplyTempUnits)

End Sub
#End Region

#Region "New_JctLoad"
    
''' <summary>
''' Prepares FormJctObj and every control before the form is shown. LoadFlag stays True throughout,
''' so ToggleHighlightTwice does nothing while loading.
''' </summary>
Private Sub New_JctLoad()
	If EXE_Mode Then
		On Error GoTo NewJctLoadError
	End If
    
	Dim ConnectedPipeCount As Integer
	Dim ParentIndex As Integer
    
	' Enable cancel button.
	BTN_Cancel.Enabled = True
    
	LoadFlag = True

	' Index 0 is the template junction. Custom-junction review and global edit copy the whole
	' template, while other index-0 uses copy only the icon index and rotation.
	If CurrentJctIndex = 0 Then
		Call SetGlblEdt()
        
		If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
			FormJctObj.CopyMeFrom(JctObj(0), 1)
		Else 
			With FormJctObj
				.IconIndex = JctObj(0).IconIndex
				.IconRotation = JctObj(0).IconRotation
			End With
		End If
        
		If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
			FormJctObj.CopyMeFrom(JctObj(0), 1)
		End If
	Else
		' setting up to review existing Junction data
		ConnectedPipeCount = JctObj(CurrentJctIndex).SetConnectedPipes(True)
		FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
		Me.TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
        
     	FormJctObj.JctIndex = CurrentJctIndex
        ' ParentJctIndex receives the negated index; for example, a junction at index 7 stores -7.
        FormJctObj.SpecificJunctionType.ParentJctIndex = -(CurrentJctIndex)
	End If
    
	' Load Units.
	Call Load_Units()
    
	' Load custom data into custom combo
    Call LoadCustomData(Me.CMB_CustomList, 18)
    
	' Load copy data into same as combo
	Call LoadJctsIntoCombo(Me.CMB_SameAs, ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP, False, FormJctObj.Number, False, False, True, False)
    
	' If current junction is a parent, set up copy data for parent scenario.
	ParentIndex = ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
	' For a junction that is a parent in the scenario tree, a "Parent Junction Data" entry is
	' inserted at the top with ParentIndex as its data, and the selection is cleared so nothing is
	' picked by default.
	If ParentIndex > 0 Then
		CMB_SameAs.AFTListInsert(0, "Parent Junction Data", ParentIndex)
		CMB_SameAs.SelectedIndex = -1
	End If
    
	Call Load_JetPumpData()
     
	' Disable read only data
	If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
		Call SetupReadOnly()
	Else
        If ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
            Call SetupReadOnly()
        Else
            If FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
                Me.BTN_Jump.Enabled = False
            End If
        End If
	End If
    
	' Highlight the entire junction name so that the user can just type into it.
	With TXT_JctNumber
		.SelectionStart = 0
		.SelectionLength = Len(.Text)
	End With
         
	' Set close form flag to false.
	CloseFormFlag = False
    
	' Show highlight if highlight is set on.
	HighlightOn = CheckHighlight()
	' The synthetic F2 flips the value from CheckHighlight. If it returns 0, the handler sets -1
	' and applies highlight colours; if it returns -1, it sets 0 and applies normal colours.
	Call JetPumpForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
    
	LoadFlag = False
    
	' A blank elevation after loading is filled through SetLastElevationData.
	If String.IsNullOrEmpty(TXT_Elevation.Text) Then
		Call SetLastElevationData(Me.CMB_ElevationUnits, Me.TXT_Elevation)
	End If
    
	System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	Exit Sub
    
NewJctLoadError: 
	LogError("JCT_JET", "New_JctLoad", Err.Number, Err.Description, Err.Source)
    
End Sub
#End Region 'New_JctLoad

#Region "Undefined list box"
	''' <summary>
	''' Keeps the undefined list from showing a selection by clearing it whenever the list has
	''' items. The second event this raises finds the index already at -1.
	''' </summary>
	Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged

		With LST_Undefined
			If .AFTList.Count > 0 Then
				.SelectedIndex = -1
			End If
		End With

	End Sub

#End Region

#Region "Label Creation"
	''' <summary>
	''' Positive pipe numbers fill the upstream label and negative ones fill the downstream label as
	''' absolute values. For example, PipeNumber(1) = -4 and PipeNumber(2) = 9 show upstream "9" and
	''' downstream "4".
	''' </summary>
	Private Sub SetConnectedPipeLabels()
		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		Dim UpstreamPipeIndex As Integer
		Dim DownstreamPipeIndex As Integer
        
		With FormJctObj
			UpstreamPipeIndex = .PipeNumber(1)
			DownstreamPipeIndex = .PipeNumber(2)
		End With
		If UpstreamPipeIndex > 0 Then
			LBL_ConnectedPipe_Upstream.Text = ToSTR(UpstreamPipeIndex)
		ElseIf DownstreamPipeIndex > 0 Then
            LBL_ConnectedPipe_Upstream.Text = ToSTR(DownstreamPipeIndex)
		Else
			LBL_ConnectedPipe_Upstream.Text = "None"
		End If
		If UpstreamPipeIndex < 0 Then
			LBL_ConnectedPipe_Downstream.Text = ToSTR(Math.Abs(UpstreamPipeIndex))
		ElseIf DownstreamPipeIndex < 0 Then
            LBL_ConnectedPipe_Downstream.Text = ToSTR(Math.Abs(DownstreamPipeIndex))
		Else
			LBL_ConnectedPipe_Downstream.Text = "None"
		End If

		Exit Sub

ErrHandler: 
		LogError("JCT_JET", "SetConnectedPipeLabels", Err.Number, Err.Description)
	End Sub
#End Region 'Label Creation

#Region "Set Global Edit"

    ''' <summary>
    ''' In global edit, the number, jump and pipe controls are blanked and disabled because they
    ''' describe a single junction.
    ''' </summary>
    Private Sub SetGlblEdt()

        TXT_JctNumber.Text = ""
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False
        BTN_Jump.Enabled = False
        LBL_UpstreamPipe.Enabled = False
        LBL_DownstreamPipe.Enabled = False

        LBL_ConnectedPipe_Upstream.Text = "None"
        LBL_ConnectedPipe_Upstream.Enabled = False

        LBL_ConnectedPipe_Downstream.Text = "None"
        LBL_ConnectedPipe_Downstream.Enabled = False

    End Sub
#End Region ' Set Global Edit

#Region "Important Wrapper functions for loading"
    ''' <summary>
    ''' Two F2 presses bring HighlightOn back to its value (for example -1 to 0 to -1) while
    ''' repainting every field for its current state. This is skipped during loading.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        If Not LoadFlag Then
            JetPumpForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
            JetPumpForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
        End If
    End Sub
#End Region

#Region "Transfer_JetPump_Data"
    ''' <summary>
    ''' ChangeTag is passed on to XferCommonJctData.
    ''' </summary>
    Private Sub Transfer_JetPump_Data(ByVal ChangeTag As Boolean)
        If EXE_Mode Then
            On Error GoTo ErrHandler
        End If

        Dim TempCustomData As String
        Dim TempDataSource As GlobalMod.datasourceEnum
        Dim TempScenarioData As String
        Dim thelistitem As RENVEVIAListItem

        Call XferCommonJctData(Me, ChangeTag)

        With FormJctObj.JJetPump

            ' First, get input data and set property values.
            If Not String.IsNullOrEmpty(TXT_PZeroFlow.Text) Then
                .PRatioZeroFlowRatio = CSingle(TXT_PZeroFlow.Text, False, False)
            Else
                .PRatioZeroFlowRatio = -1.0!
            End If

            If Not String.IsNullOrEmpty(TXT_PMaxFlow.Text) Then
                .PRatioMaxFlowRatio = CSingle(TXT_PMaxFlow.Text, False, False)
            Else
                .PRatioMaxFlowRatio = -1.0!
            End If

            If Not String.IsNullOrEmpty(TXT_MaxFlow.Text) Then
                .MaxFlowRatio = CSingle(TXT_MaxFlow.Text, False, False)
            Else
                .MaxFlowRatio = -1.0!
            End If

            ' Set option values
            If OPT_SupplyFlowType_Volumetric.Checked Then
                .SupplyFlowType = SuppliedFlowTypeEnum.suppliedflowVolumetric
            ElseIf OPT_SupplyFlowType_Mass.Checked Then
                .SupplyFlowType = SuppliedFlowTypeEnum.suppliedflowMass
            End If


            .SupplyFlow = CSingle(TXT_SupplyFlow.Text, False, False)
            .SupplyFlowUnits = CMB_SupplyFlowUnits.Text

            If OPT_SupplyPressureType_Head.Checked Then
                .SupplyPressureType = SuppliedPressureTypeEnum.suppliedpressureHead
            ElseIf OPT_SupplyPressureType_Pressure.Checked Then
                .SupplyPressureType = SuppliedPressureTypeEnum.suppliedpressurePressure
            End If

            .SupplyPressure = CSingle(TXT_SupplyPressure.Text, False, False)
            .SupplyPressureUnits = CMB_SupplyPressureUnits.Text

            ' Without heat transfer, the temperature is stored as 0 with units "None".
            If IsHeatTransferModeled() Then
                .SupplyTemperature = CSingle(TXT_SupplyTemp.Text, False, False)
                .SupplyTemperatureUnits = CMB_SupplyTempUnits.Text
            Else
                .SupplyTemperature = 0.0!
                .SupplyTemperatureUnits = "None" 'No reported temperature units if heat transfer not modeled.
            End If
        End With

        Call TransferOptimizationData()

        ' Set custom data for pump junctions
        If Not EmptyString(FormJctObj.CustomName) Then
            TempCustomData = FormJctObj.JJetPump.BuildJctTypeData(True)
            'Build complete string for ScenarioData
            TempScenarioData = FormJctObj.JJetPump.BuildJctTypeScenarioData(3, 2, TempCustomData, 0, 2, OriginalCustomData, 0, 0, TempDataSource, "", -1, 0, 0, 0)
            If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then
                TempScenarioData = FormJctObj.JJetPump.RemoveNonCustomData(TempScenarioData)
            End If
            If Not AreAllFieldsNull(TempScenarioData, 0) Then FormJctObj.CustomName = "None"
        End If

        ' Set design alerts.
        With FormJctObj
            ' Alerts are rebuilt from scratch, one per checked list item, each as version 2 with
            ' the junction object type.
            .ClearAllDesignAlerts()
            For Each thelistitem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(thelistitem.Value, 2, objtypesEnum.objtypeJct)
            Next
        End With

        Exit Sub

ErrHandler:
        LogError("JCT_JET", "DataTransfer")


    End Sub
#End Region '   FinishJunctionDataXfer

#Region "UnloadJctData code"

    ''' <summary>
    ''' Returns True only after validation, transfer and copy-back succeed. It returns False when
    ''' validation fails or when output clearing is requested. Validation runs first so that
    ''' Transfer_JetPump_Data converts only checked text.
    ''' </summary>
    Private Function UnloadJctData() As Boolean

        Dim UnloadingJctFlag(ScenarioMgr.NumParentJcts) As Boolean


        If EXE_Mode Then
            On Error GoTo UnloadJctError
        End If

        If DataOnCloseOK() = 0 Then
            UnloadJctData = False
            Exit Function
        End If
        Call Transfer_JetPump_Data(True)

        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            ' Compares the current build strings with those captured on entry. When outputs would
            ' be cleared, the saved state goes back to ModelSavedFlag and the method returns
            ' without copying anything.
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            If ModelSavedStateAfterClose = ModelSaveFlagEnum.MODEL_CLEAR_OUTPUTS Then
                'Note: this needed to be set to the value of ModelSavedFlag upon entry
                'of form on the assumption that no data changed, however the user decided
                'to clear output.  Remember, we will re-run the output.
                ModelSavedStateAfterClose = ModelSavedFlag
                UnloadJctData = False
                Exit Function
            End If
        End If


        ' Compared before the copy-back, because afterwards both image sizes would match and a
        ' resize of a selected junction would go unnoticed.
        If (FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize) And JctObj(CurrentJctIndex).Selected Then
            GraphicsChange = True
        End If

        JctObj(CurrentJctIndex).CopyMeFrom(FormJctObj, 2)


        ' Update object data in scenarios while in normal mode.
        If FormUsage = specwinUsageEnum.specwinUsageNormal Then DoFinalJctSpecXfer(CurrentJctIndex)
        With JctObj(CurrentJctIndex)
            ' When ElevationSpecified is 2, this junction's elevation and units become
            ' ParameterData's last elevation.
            If ParameterData.ElevationSpecified = 2 Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With
        Return True

UnloadJctError:

        LogError("JCT_JET", "UnloadJctData")

    End Function
#End Region 'Unload procedures

#Region "Tab and Design Alert highlighting"
    ''' <summary>
    ''' Image 3 marks the tab while any alert is checked, and -1 removes the mark; the tab text is
    ''' trimmed each time.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()
        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim
            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub
    ''' <summary>
    ''' The status list is refreshed only when its tab is selected, while the optional-data and
    ''' alert markers are refreshed on every tab change.
    ''' </summary>
    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        If TAB_Status.IsSelected Then
            UpdateStatusList()
        End If
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()
    End Sub

#End Region

End Class
