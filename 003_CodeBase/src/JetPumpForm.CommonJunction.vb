' Jet pump junction editing dialog: exposes its controls and state through the shared
' junction-form interface, and handles the dialog's button and selection events. Edits live in
' FormJctObj, a temporary CJctCommon that SetFormObj creates as a jet pump. Copying from another
' junction, a custom type or the cost manager goes through JctObj(0) as a scratch slot, then
' Load_JetPumpData refills the controls while LoadFlag is True, so the combo handlers ignore the
' resulting change events. OK and Jump both call UnloadJctData first and stop if it returns False.
' Some interface members return a new control on every read rather than one placed on the form.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class JetPumpForm
	Inherits System.Windows.Forms.Form
	Implements JUNCTION.iCommonJunctionForm
	
	''' <summary>
	''' Design alert controls declared with WithEvents, so handlers elsewhere in the class can
	''' attach to them with Handles clauses.
	''' </summary>
	Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
	Public WithEvents BTN_DAAll As System.Windows.Forms.Button
	Public WithEvents BTN_DANone As System.Windows.Forms.Button
	Public WithEvents BTN_DAManager As System.Windows.Forms.Button
	Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
	
#Region "JUNCTION.iCommonJunctionForm Properties/Procedures "
	''' <summary>
	''' Delegates to SetupFormBeforeLoad, so callers of the shared interface run the same setup as
	''' this form's own code.
	''' </summary>
	Public Sub cSetupFormBeforeLoad() Implements JUNCTION.iCommonJunctionForm.cSetupFormBeforeLoad
		Call SetupFormBeforeLoad()
	End Sub
	''' <summary>
	''' The jump indices are set by BTN_Jump_Click when it closes the form with OK, so the caller
	''' can open the window for the chosen pipe or junction; both are 0 when no jump is pending.
	''' </summary>
	Public Property cJumpToPipeIndex() As Integer Implements JUNCTION.iCommonJunctionForm.cJumpToPipeIndex
		Get
			cJumpToPipeIndex = JumpToPipeIndex
		End Get
		Set(ByVal eSet As Integer)
			JumpToPipeIndex = eSet
		End Set
	End Property
	Public Property cJumpToJctIndex() As Integer Implements JUNCTION.iCommonJunctionForm.cJumpToJctIndex
		Get
			cJumpToJctIndex = JumpToJctIndex
		End Get
		Set(ByVal eSet As Integer)
			JumpToJctIndex = eSet
		End Set
	End Property
	Public ReadOnly Property cCMB_CustomList() As AFTComboBox Implements JUNCTION.iCommonJunctionForm.cCMB_CustomList
		Get
			cCMB_CustomList = CMB_CustomList
		End Get
	End Property
	
	Public ReadOnly Property cCMB_Name() As AFTComboBox Implements JUNCTION.iCommonJunctionForm.cCMB_Name
		Get
			cCMB_Name = CMB_Name
		End Get
	End Property
	Public Property cCurrentJctIndex() As Integer Implements JUNCTION.iCommonJunctionForm.cCurrentJctIndex
		Get
			cCurrentJctIndex = CurrentJctIndex
		End Get
		Set(ByVal eSet As Integer)
			CurrentJctIndex = eSet
		End Set
	End Property
	Public Property cFormUsage() As specwinUsageEnum Implements JUNCTION.iCommonJunctionForm.cFormUsage
		Get
			cFormUsage = FormUsage
		End Get
		Set(ByVal Value As specwinUsageEnum)
			FormUsage = Value
		End Set
	End Property
	''' <summary>
	''' The getter always returns an empty string and the setter discards its value, so a file name
	''' set through the interface is never kept.
	''' </summary>
	Public Property cRawDataFileName() As String Implements JUNCTION.iCommonJunctionForm.cRawDataFileName
		Get
			cRawDataFileName = ""
		End Get
		Set(ByVal Value As String)
		End Set
	End Property
	Public ReadOnly Property cTXT_JctNumber() As TextBox Implements JUNCTION.iCommonJunctionForm.cTXT_JctNumber
		Get
			cTXT_JctNumber = TXT_JctNumber
		End Get
	End Property
	
	Public ReadOnly Property cCHK_DefaultIconSize() As CheckBox Implements JUNCTION.iCommonJunctionForm.cCHK_DefaultIconSize
		Get
			cCHK_DefaultIconSize = CHK_DefaultIconSize
		End Get
	End Property
	Public ReadOnly Property cCHK_DisplayName() As CheckBox Implements JUNCTION.iCommonJunctionForm.cCHK_DisplayName
		Get
			cCHK_DisplayName = CHK_DisplayName
		End Get
	End Property
	Public ReadOnly Property cCHK_DisplayNumber() As CheckBox Implements JUNCTION.iCommonJunctionForm.cCHK_DisplayNumber
		Get
			cCHK_DisplayNumber = CHK_DisplayNumber
		End Get
	End Property
	Public ReadOnly Property cCHK_ElevationSame() As CheckBox Implements JUNCTION.iCommonJunctionForm.cCHK_ElevationSame
		Get
			cCHK_ElevationSame = CHK_ElevationSame
		End Get
	End Property
	Public ReadOnly Property cCMB_ElevationUnits() As AFTComboBox Implements JUNCTION.iCommonJunctionForm.cCMB_ElevationUnits
		Get
			cCMB_ElevationUnits = CMB_ElevationUnits
		End Get
	End Property
	Public ReadOnly Property cCMB_IconSize() As AFTComboBox Implements JUNCTION.iCommonJunctionForm.cCMB_IconSize
		Get
			cCMB_IconSize = CMB_IconSize
		End Get
	End Property
	Public ReadOnly Property cCMB_InitialPressureUnits() As AFTComboBox Implements JUNCTION.iCommonJunctionForm.cCMB_InitialPressureUnits
		Get
			cCMB_InitialPressureUnits = CMB_InitialPressureUnits
		End Get
	End Property
	Public ReadOnly Property cCMB_InitialTemperatureUnits() As AFTComboBox Implements JUNCTION.iCommonJunctionForm.cCMB_InitialTemperatureUnits
		Get
			cCMB_InitialTemperatureUnits = CMB_InitialTemperatureUnits
		End Get
	End Property
	Public ReadOnly Property cFormJCTObj() As CJctCommon Implements JUNCTION.iCommonJunctionForm.cFormJCTObj
		Get
			cFormJCTObj = FormJctObj
		End Get
	End Property
	
	Public ReadOnly Property cFRM_Icon() As GroupBox Implements JUNCTION.iCommonJunctionForm.cFRM_Icon
		Get
			cFRM_Icon = FRM_Icon
		End Get
	End Property
	Public ReadOnly Property cIMG_Icon() As PictureBox Implements JUNCTION.iCommonJunctionForm.cIMG_Icon
		Get
			cIMG_Icon = IMG_Icon
		End Get
	End Property
	Public ReadOnly Property cLBL_IconSize() As Label Implements JUNCTION.iCommonJunctionForm.cLBL_IconSize
		Get
			cLBL_IconSize = LBL_IconSize
		End Get
	End Property
	Public ReadOnly Property cLBL_InitialTemperature() As Label Implements JUNCTION.iCommonJunctionForm.cLBL_InitialTemperature
		Get
			cLBL_InitialTemperature = LBL_InitialTemperature
		End Get
	End Property
	
	''' <summary>
	''' Returns the notes tab, so callers that work on the specs tab through the interface act on
	''' TAB_Notes instead.
	''' </summary>
	Public ReadOnly Property cTab_Specs() As RENVEVIATabPage Implements JUNCTION.iCommonJunctionForm.cTab_Specs
		Get
			cTab_Specs = TAB_Notes ' pseudo entry
		End Get
	End Property
	Public ReadOnly Property cTXT_DesignFactorJct() As TextBox Implements JUNCTION.iCommonJunctionForm.cTXT_DesignFactorJct
		Get
			cTXT_DesignFactorJct = TXT_DesignFactorJct
		End Get
	End Property
	Public ReadOnly Property cTXT_Elevation() As TextBox Implements JUNCTION.iCommonJunctionForm.cTXT_Elevation
		Get
			cTXT_Elevation = TXT_Elevation
		End Get
	End Property
	Public ReadOnly Property cTXT_ElevationOut() As TextBox Implements JUNCTION.iCommonJunctionForm.cTXT_ElevationOut
		Get
			cTXT_ElevationOut = TXT_ElevationOut
		End Get
	End Property
	Public ReadOnly Property cTXT_InitialPressure() As TextBox Implements JUNCTION.iCommonJunctionForm.cTXT_InitialPressure
		Get
			cTXT_InitialPressure = TXT_InitialPressure
		End Get
	End Property
	Public ReadOnly Property cTXT_InitialTemperature() As TextBox Implements JUNCTION.iCommonJunctionForm.cTXT_InitialTemperature
		Get
			cTXT_InitialTemperature = TXT_InitialTemperature
		End Get
	End Property
	Public ReadOnly Property cTXT_Notes() As TextBox Implements JUNCTION.iCommonJunctionForm.cTXT_Notes
		Get
			cTXT_Notes = TXT_Notes
		End Get
	End Property
	
	Public ReadOnly Property cOPT_InitialPressureHead() As RadioButton Implements JUNCTION.iCommonJunctionForm.cOPT_InitialPressureHead
		Get
			cOPT_InitialPressureHead = OPT_InitialPressure_Head
		End Get
	End Property
	Public ReadOnly Property cOPT_InitialPressurePressure() As RadioButton Implements JUNCTION.iCommonJunctionForm.cOPT_InitialPressurePressure
		Get
			cOPT_InitialPressurePressure = OPT_InitialPressure_Pressure
		End Get
	End Property
	''' <summary>
	''' Each read creates a new RadioButton that is not on the form. Setting Checked on it has no
	''' visible effect, and two reads return different objects; the same holds for the other members
	''' below that use New.
	''' </summary>
	Public ReadOnly Property cOPT_ApplyTransientIgnore() As RadioButton Implements JUNCTION.iCommonJunctionForm.cOPT_ApplyTransientIgnore
		Get
			cOPT_ApplyTransientIgnore = New RadioButton ' pseudo entry
		End Get
	End Property
	Public ReadOnly Property cOPT_ApplyTransientNone() As RadioButton Implements JUNCTION.iCommonJunctionForm.cOPT_ApplyTransientNone
		Get
			cOPT_ApplyTransientNone = New RadioButton ' pseudo entry
		End Get
	End Property
	Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As RadioButton Implements JUNCTION.iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
		Get
			cOPT_ApplyTransientInfinitePipe = New RadioButton ' pseudo entry
		End Get
	End Property
	
	Public ReadOnly Property cOPT_SpecialCondition_None() As RadioButton Implements JUNCTION.iCommonJunctionForm.cOPT_SpecialCondition_None
		Get
			cOPT_SpecialCondition_None = OPT_SpecialCondition_None
		End Get
	End Property
	Public ReadOnly Property cOPT_SpecialCondition_Alt1() As RadioButton Implements JUNCTION.iCommonJunctionForm.cOPT_SpecialCondition_Alt1
		'"Closed" is the general term for alt 1, which can be a check valve for a supply junction, liquid seal for gas pipe
		Get
			cOPT_SpecialCondition_Alt1 = OPT_SpecialCondition_Closed
		End Get
	End Property
	''' <summary>
	''' Only two special-condition buttons are on the form, so Alt2 returns a fresh, unattached
	''' RadioButton on every read.
	''' </summary>
	Public ReadOnly Property cOPT_SpecialCondition_Alt2() As RadioButton Implements JUNCTION.iCommonJunctionForm.cOPT_SpecialCondition_Alt2
		Get
			cOPT_SpecialCondition_Alt2 = New RadioButton ' pseudo entry
		End Get
	End Property
	
	''' <summary>
	''' Base area members return new unattached controls, so text or selections written through them
	''' are lost after the call.
	''' </summary>
	Public ReadOnly Property cCMB_BaseAreaType() As AFTComboBox Implements JUNCTION.iCommonJunctionForm.cCMB_BaseAreaType
		Get
			cCMB_BaseAreaType = New AFTComboBox ' pseudo entry
		End Get
	End Property
	Public ReadOnly Property cTXT_UserBaseArea() As TextBox Implements JUNCTION.iCommonJunctionForm.cTXT_UserBaseArea
		Get
			cTXT_UserBaseArea = New TextBox ' pseudo entry
		End Get
	End Property
	Public ReadOnly Property cCMB_UserBaseAreaUnits() As AFTComboBox Implements JUNCTION.iCommonJunctionForm.cCMB_UserBaseAreaUnits
		Get
			cCMB_UserBaseAreaUnits = New AFTComboBox ' pseudo entry
		End Get
	End Property
	Public ReadOnly Property cTXT_BaseArea() As TextBox Implements JUNCTION.iCommonJunctionForm.cTXT_BaseArea
		Get
			cTXT_BaseArea = New TextBox ' pseudo entry
		End Get
	End Property
	
	''' <summary>
	''' Connected-pipe labels are the real form labels, so the shared code can write upstream and
	''' downstream pipe names into them.
	''' </summary>
	Public ReadOnly Property cLBL_ConnectedPipe_Upstream() As Label Implements JUNCTION.iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
		Get
			cLBL_ConnectedPipe_Upstream = LBL_ConnectedPipe_Upstream
		End Get
	End Property
	Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As Label Implements JUNCTION.iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
		Get
			cLBL_ConnectedPipe_Downstream = LBL_ConnectedPipe_Downstream
		End Get
	End Property
	
	''' <summary>
	''' Constants button, loss text box and loss label are created on demand and never shown on this
	''' dialog.
	''' </summary>
	Public ReadOnly Property cBTN_Constants() As Button Implements JUNCTION.iCommonJunctionForm.cBTN_Constants
		Get
			cBTN_Constants = New Button ' pseudo entry
		End Get
	End Property
	
	
	Public ReadOnly Property cTXT_Loss() As TextBox Implements JUNCTION.iCommonJunctionForm.cTXT_Loss
		Get
			cTXT_Loss = New TextBox ' pseudo entry
		End Get
	End Property
	Public ReadOnly Property cLBL_Loss() As Label Implements JUNCTION.iCommonJunctionForm.cLBL_Loss
		Get
			cLBL_Loss = New Label ' pseudo entry
		End Get
	End Property
#End Region
	
	''' <summary>
	''' Disposes the form's controls on close; any error jumps to the empty handler, so closing
	''' always goes ahead.
	''' </summary>
	Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		
		On Error GoTo errHandler
		
		CommonControls.DisposeControls(Me)
		
		Exit Sub
errHandler: 
	End Sub
	
	''' <summary>
	''' Applies the edit-dialog style and decides whether the sizing tab is shown.
	''' </summary>
	Private Sub ArrangeForm()
		Dim intTABs As Integer
		
		Call SetFormStyles(Me, CommonControls.stdFormStyleEnum.stdFormStyleEditDialog)
		
		' The sizing tab stays visible only when no automated sizing is used and the cost mode is
		' full cost; it is then relabelled as a cost report tab. The "All" option is hidden and
		' the frame is shrunk by 20 to close the gap it leaves.
		If Not IsAutomatedSizingUsedAny() Then
			If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
				TAB_Sizing.Text = "Cost"
				OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
				OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
				OPT_IncludeCost_All.Visible = False
				FRM_Sizing.Height = FRM_Sizing.Height - 20
				FRM_Sizing.Text = "Cost Report"
			Else
				TAB_Sizing.TabVisible = False
			End If
		Else
			TAB_Sizing.TabVisible = False
		End If
		' Sets one tab stop at 50 in the cost list; the returned value is stored but not read
		' afterwards.
		intTABs = Common.SetTabStopsInAFTListBox(LST_CostsInfo, New Integer() {50})
		With TAB_Specs
			' Always opens on the first specification tab.
			.SelectedIndex = 0
		End With
	End Sub
	
	''' <summary>
	''' Setting global-edit usage hides the status tab; setting any other value later does not show
	''' it again.
	''' </summary>
	Public Property FormUsage() As specwinUsageEnum
		Get
			FormUsage = mvarFormUsage
		End Get
		Set(ByVal Value As specwinUsageEnum)
			mvarFormUsage = Value
			If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
				TAB_Status.TabVisible = False
			End If
		End Set
	End Property
	
	
	''' <summary>
	''' When an existing junction is being edited (index &gt; 0), slot 0 is rebuilt with the same
	''' junction type and filled from the form object with copy mode 9, because the cost manager is
	''' set up for junction 0. On OK the data is copied back with the same mode and the cost list is
	''' refilled; on Cancel the form object is left unchanged.
	''' </summary>
	Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click
		Dim Result As System.Windows.Forms.DialogResult
		Dim ApplyDataMgr As CostApplyMgrForm
		'data could be in both, need to update both
		If CurrentJctIndex > 0 Then
			JctObj(0) = Nothing
			JctObj(0) = New CJctCommon
			JctObj(0).InitializeJctType(FormJctObj.JctType)
			JctObj(0).CopyMeFrom(FormJctObj, 9)
		End If
		ApplyDataMgr = New CostApplyMgrForm
		Call ApplyDataMgr.SetupForm(COMPDATA.objtypesEnum.objtypeJct, 0)
		Result = ApplyDataMgr.ShowDialog(Me)
		If Result = Windows.Forms.DialogResult.OK Then
			Call FormJctObj.CopyMeFrom(JctObj(0), 9)
			Call FillJctCostInfo(LST_CostsInfo, FormJctObj)
		End If
		
		Exit Sub
	End Sub
	
	''' <summary>
	''' Replaces the form object with a new temporary jet pump object; BTN_Jump_Click calls this
	''' before loading another junction of the same type into the open form.
	''' </summary>
	Private Sub SetFormObj()
		
		FormJctObj = Nothing
		FormJctObj = New CJctCommon
		FormJctObj.ThisIsATempObj = True
		Call FormJctObj.InitializeJctType(ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP)
	End Sub
	
	''' <summary>
	''' Transfer_JetPump_Data(False) pushes control values into FormJctObj first, so the
	''' undefined-items list reflects the current edits and not the last loaded state.
	''' </summary>
	Private Sub UpdateStatusList()
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		Call Transfer_JetPump_Data(False)
		Call FormJctObj.ShowSpecWindowStatus(LST_Undefined)
	End Sub
	
	''' <summary>
	''' Read-only mode hides OK, turns Cancel into Close, disables jumping and copying, and shows
	''' the read-only label where OK was.
	''' </summary>
	Private Sub SetupReadOnly()
		
		BTN_OK.Visible = False
		
		BTN_Cancel.Text = "Close"
		
		BTN_Jump.Enabled = False
		CMB_SameAs.Enabled = False
		LBL_SameAs.Enabled = False
		CMB_CustomList.Enabled = False
		LBL_CustomList.Enabled = False
		
		With LBL_ReadOnly
			.Left = BTN_OK.Left
			.Top = BTN_OK.Top
			.Visible = True
		End With
	End Sub
	
	''' <summary>
	''' Steps run in order: SetUpCustomData prepares the custom object, the form object takes its
	''' internal data and name, optimization data is transferred, then UnloadCustomData releases the
	''' custom data before the controls are refilled. LoadFlag stays True throughout, so change
	''' events raised by Load_JetPumpData are ignored by the combo handlers.
	''' </summary>
	Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		LoadFlag = True
		
		'set up custom junction data
		Call COMPDATA.CustomJctObj(CustomIndex).SetUpCustomData(0, "")
		
		Call FormJctObj.SetInternalToCustomJct(COMPDATA.CustomJctObj(CustomIndex))
		FormJctObj.CustomName = COMPDATA.CustomJctObj(CustomIndex).CustomName
		
		Call TransferOptimizationData()
		
		Call COMPDATA.CustomJctObj(CustomIndex).UnloadCustomData()
		
		Call Load_JetPumpData()
		
		LoadFlag = False
		' Highlighting is toggled twice after new values load, which leaves it on.
		If HighlightOn = True Then Call ToggleHighlightTwice()
	End Sub
	
	
	''' <summary>
	''' Checked disables and clears the outlet elevation box; unchecked enables it, seeds it with
	''' the inlet elevation and focuses it. An indeterminate state matches neither case and changes
	''' nothing.
	''' </summary>
	Private Sub CHK_ElevationSame_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ElevationSame.CheckStateChanged
		
		Select Case CHK_ElevationSame.CheckState
			Case System.Windows.Forms.CheckState.Checked
				TXT_ElevationOut.Enabled = False
				TXT_ElevationOut.Cursor = Me.Cursor
				TXT_ElevationOut.BackColor = BackColor
				TXT_ElevationOut.Text = ""
			Case System.Windows.Forms.CheckState.Unchecked
				TXT_ElevationOut.Enabled = True
				TXT_ElevationOut.Cursor = System.Windows.Forms.Cursors.IBeam
				TXT_ElevationOut.BackColor = TXT_Elevation.BackColor
				TXT_ElevationOut.Text = TXT_Elevation.Text
				With TXT_ElevationOut
					If .Enabled = True And .Visible = True Then .Focus()
				End With
		End Select
	End Sub
	
	''' <summary>
	''' Marks the dialog cancelled and clears SuppressClearOutput before closing.
	''' </summary>
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		Cancelled = True
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		SuppressClearOutput = False
		Me.Close()
	End Sub
	
	Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
		Call ChangeJctIcon(IMG_Icon, FormJctObj)
	End Sub
	
	Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
		TXT_Notes.Text = ""
		' Updates the notes tab to match the now-empty notes text; the Leave handler below does
		' the same after typing.
		Call CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
	End Sub
	
	Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
		Call CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
	End Sub
	
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		Call Dialog.Get_Help(528) ' HELPCONTEXTID_ComponentSpecificationPump_DialogIDH_Number)
	End Sub
	''safe to call as is for similar components
	Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
		' Saves the current edits and moves to another pipe or junction, either chosen in FindFrm
		' or preset in the jump indices.
		Dim frmFindMe As FindFrm
		Dim lngOldIndex As Integer
		
		frmFindMe = New FindFrm
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		' If the form data fails to unload, pending jump targets are cleared so the caller does
		' not jump, and the form stays open.
		If UnloadJctData() = False Then
			JumpToJctIndex = 0
			JumpToPipeIndex = 0
			Exit Sub
		End If
		
		lngOldIndex = CurrentJctIndex
		
		' With no preset target, the find dialog is shown. With a preset target, FindFrm is only
		' given the indices and never shown, so its DialogResult is not Cancel and the target is
		' used directly.
		If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
			With frmFindMe 
				.ShowJump(Me)
			End With
			frmFindMe.ShowDialog(Me)
		Else
			If JumpToPipeIndex > 0 Then
				frmFindMe.JumpToPipeIndex = JumpToPipeIndex
				frmFindMe.JumpToJctIndex = 0
			ElseIf JumpToJctIndex > 0 Then 
				frmFindMe.JumpToPipeIndex = 0
				frmFindMe.JumpToJctIndex = JumpToJctIndex
			End If
		End If
		' A cancelled search, or picking the junction already open, leaves the form open with
		' Cancel disabled and no jump pending.
		If frmFindMe.DialogResult = System.Windows.Forms.DialogResult.Cancel Or frmFindMe.JumpToJctIndex = lngOldIndex Then
			BTN_Cancel.Enabled = False
			JumpToPipeIndex = 0
			JumpToJctIndex = 0
		Else
			
			If frmFindMe.JumpToJctIndex > 0 Then
				' A junction of the same type is loaded into this open form. Example: old index 3
				' is a jet pump and target 8 is also a jet pump, so index 8 is loaded here. A
				' different type closes the form with OK so the caller can open the matching
				' window.
				If JctObj(frmFindMe.JumpToJctIndex).JctType = JctObj(lngOldIndex).JctType Then
					
					Call SetFormObj()
					CurrentJctIndex = frmFindMe.JumpToJctIndex
					
					FORMInput.JumpToJctIndex = CurrentJctIndex
					Call SelectObjectGraphics(CurrentJctIndex, False)
					
					Call New_JctLoad()
					
					JumpToPipeIndex = 0
					JumpToJctIndex = 0
				Else
					
					JumpToJctIndex = frmFindMe.JumpToJctIndex
					
					'set pseudo form values
					JumpToPipeIndex = frmFindMe.JumpToPipeIndex
					FORMInput.JumpToJctIndex = JumpToJctIndex
					
					Call SelectObjectGraphics(JumpToJctIndex, False)
					Me.DialogResult = System.Windows.Forms.DialogResult.OK
					Me.Close()
					
				End If
			Else
				JumpToJctIndex = frmFindMe.JumpToJctIndex
				
				'set pseudo form values
				JumpToPipeIndex = frmFindMe.JumpToPipeIndex
				FORMInput.JumpToPipeIndex = JumpToPipeIndex
				
				' Pipes are passed to SelectObjectGraphics as a negated index, so pipe 7 becomes
				' -7, while junctions are passed as positive indices.
				Call SelectObjectGraphics(CInt(- JumpToPipeIndex), False)
				Me.DialogResult = System.Windows.Forms.DialogResult.OK
				Me.Close()
			End If
			
		End If
		' Reached on every path after UnloadJctData succeeds, including the one where this form
		' stays open.
		frmFindMe.Dispose()
	End Sub
	
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		' A failed unload keeps the dialog open so the user can correct the data.
		If UnloadJctData() = False Then Exit Sub
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
		
	End Sub
	
	''' <summary>
	''' Loads a custom junction type by index into the form; the interface member below routes to
	''' it.
	''' </summary>
	Friend Sub ShowCustomJctEdit(ByRef CustomIndex As Integer)
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		Call LoadDataFromCustomObj(CustomIndex)
		
		
	End Sub
	
	Private Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements JUNCTION.iCommonJunctionForm.cShowCustomJctEdit
		Call Me.ShowCustomJctEdit(CustomIndex)
	End Sub
	''' <summary>
	''' Selecting a custom type loads its data. Selections of "(None)" or no item are ignored, and
	''' so are events raised during a load.
	''' </summary>
	Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
		Dim lngIndex As Integer
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then Exit Sub
		If LoadFlag = True Then Exit Sub
		LoadFlag = True
		
		lngIndex = GetCustomCompIndex(CMB_CustomList.Text)
		' An index of 0 or less means the name was not found. LoadFlag is reset here because
		' LoadDataFromCustomObj, which normally clears it, is not reached.
		If lngIndex <= 0 Then
			Call ShowMessage("Could not find specified custom junction type in user database.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
			LoadFlag = False
			Exit Sub
		End If
		
		Call LoadDataFromCustomObj(lngIndex)
	End Sub
	
	''' <summary>
	''' Keystrokes are swallowed, so the same-as list can only be used by picking an item.
	''' </summary>
	Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
		e.Handled = True
	End Sub
	Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
		Dim lngIndex As Integer, lngTag As Integer
		Dim sName As String
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If LoadFlag = True Then Exit Sub
		
		sName = CMB_SameAs.Text
		
		If String.IsNullOrEmpty(sName) Then
			Exit Sub
		ElseIf sName = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then 
			lngIndex = CMB_SameAs.AFTListSelectedValue
			Call CopyOtherJct(lngIndex, 0, True)
		Else
			lngIndex = CMB_SameAs.AFTListSelectedValue
			lngTag = JctObj(lngIndex).Number
			If lngIndex = CurrentJctIndex Then
				Exit Sub
			Else
				'set up as old code expects
				Call CopyOtherJct(lngIndex, lngTag, False)
			End If
		End If
		
		' Clearing the selection lets the same item be picked again. This fires the handler once
		' more with empty text, which exits at the IsNullOrEmpty check.
		CMB_SameAs.SelectedIndex = -1
		If HighlightOn = True Then Call ToggleHighlightTwice()
		
		Exit Sub
	End Sub
	
	''' <summary>
	''' Copies data from another junction or from the parent through PipeSameAsForm, using slot 0 to
	''' hold the current edits with copy mode 5.
	''' </summary>
	Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
		Dim SameAsForm As PipeSameAsForm
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		' Index 0 is never a source. A parent copy also needs an existing junction, so a junction
		' that has not yet been saved cannot copy from its parent.
		If OtherJctIndex = 0 Then Exit Sub
		If CopyParentData = True And CurrentJctIndex = 0 Then
			Exit Sub
		End If
		
		'need to save current data in Obj 0
		If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
			JctObj(0) = Nothing
			JctObj(0) = New CJctCommon
			JctObj(0).InitializeJctType(ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP)
		End If
		
		' Control values are pushed into the form object before the copy, so slot 0 holds the
		' latest edits and not the last loaded state.
		Call Transfer_JetPump_Data(False)
		JctObj(0).CopyMeFrom(FormJctObj, 5)
		
		SameAsForm = New PipeSameAsForm
		With SameAsForm
			.OtherObjTag = OtherJctTag
			.OtherObjIndex = OtherJctIndex
			
			If CopyParentData = True Then
				.OtherJctType = FormJctObj.JctType
				.ShowJctSameAsParent(Me)
			Else
				.ShowJctSameAs(Me)
			End If
			
			' On cancel the form object is untouched; for an existing junction, slot 0 is
			' released.
			If .Cancelled = True Then
				If CurrentJctIndex > 0 Then
					JctObj(0) = Nothing
					'Same As form may have been using array(0) as data holder
				End If
				SameAsForm = Nothing
				Exit Sub
			End If
		End With
		SameAsForm = Nothing
		
		' The accepted result is copied back from slot 0 and the controls are reloaded with
		' LoadFlag set. For an existing junction, slot 0 is released afterwards.
		FormJctObj.CopyMeFrom(JctObj(0), 5)
		LoadFlag = True
		Call Load_JetPumpData()
		LoadFlag = False
		If CurrentJctIndex > 0 Then JctObj(0) = Nothing
		'data could have been copied to both, update both instances
		If HighlightOn = True Then Call ToggleHighlightTwice()
		
	End Sub
	
End Class
