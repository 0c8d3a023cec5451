' Gives shared junction code one set of properties for reaching this weir dialog's controls, and
' handles the dialog's transient, area-grid, notes, cancel and help events. The interface
' properties return one of three things: a real control on the form, a new control created on each
' call, or Nothing. Editing a custom junction runs in a fixed order: ShowCustomJctEdit first
' copies the custom object into FormJctObj and fills the controls, and only then shows the form
' modally. UpdateTransGraph reads a transient grid back into FormJctObj.JWeir before graphing it.
' Handlers share form state such as FormJctObj, LoadFlag, Cancelled and the transient and area
' grids.
Imports C1.Win.C1FlexGrid.Classic
Imports EngMath
Imports EngMath.CRawDataSet

Partial Friend Class WeirForm
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iCommonJunctionTransientForm, iOverrideCustomJctEditForm

    ''' <summary>
    ''' Creates a new RadioButton on every read, and that button is never added to the form.
    ''' Settings a caller makes through this property therefore change nothing the user sees, and
    ''' two reads return two different objects.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_ApplyTransientInfinitePipe
        Get
            cOPT_ApplyTransientInfinitePipe = New System.Windows.Forms.RadioButton
        End Get
    End Property

    ''' <summary>
    ''' Returns the form's own option button, so checking or reading it through the interface acts
    ''' on the visible control.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_None() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            cOPT_SpecialCondition_None = OPT_SpecialCondition_None
        End Get
    End Property

    ''' <summary>
    ''' Like cOPT_ApplyTransientInfinitePipe, this builds a new control that is not on the form.
    ''' Only the None and Alt2 special-condition properties reach real controls.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            cOPT_SpecialCondition_Alt1 = New System.Windows.Forms.RadioButton
        End Get
    End Property

    ''' <summary>
    ''' The interface's second alternative special condition maps onto this form's ignore-weir
    ''' option. Code that works through the interface sees the ignore-weir choice under the Alt2
    ''' name.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            cOPT_SpecialCondition_Alt2 = OPT_SpecialCondition_IgnoreWeir
        End Get
    End Property

    ''' <summary>
    ''' The base area combo, user area text, units combo and computed area text are all new,
    ''' unattached controls. Values written to them are neither shown nor kept between calls.
    ''' </summary>
    Public ReadOnly Property cCMB_BaseAreaType() As AFTComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            cCMB_BaseAreaType = New AFTComboBox
        End Get
    End Property

    Public ReadOnly Property cTXT_UserBaseArea() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            cTXT_UserBaseArea = New System.Windows.Forms.TextBox
        End Get
    End Property

    Public ReadOnly Property cCMB_UserBaseAreaUnits() As AFTComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            cCMB_UserBaseAreaUnits = New AFTComboBox
        End Get
    End Property

    Public ReadOnly Property cTXT_BaseArea() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            cTXT_BaseArea = New System.Windows.Forms.TextBox
        End Get
    End Property

    ''' <summary>
    ''' The upstream and downstream connected-pipe labels are the form's real labels, so text that
    ''' shared code writes to them appears on the dialog.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            cLBL_ConnectedPipe_Upstream = LBL_ConnectedPipe_Upstream
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            cLBL_ConnectedPipe_Downstream = LBL_ConnectedPipe_Downstream
        End Get
    End Property

    ''' <summary>
    ''' The constants button and the loss text and label are created fresh on each read and do not
    ''' exist on the form.
    ''' </summary>
    Public ReadOnly Property cBTN_Constants() As System.Windows.Forms.Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            cBTN_Constants = New System.Windows.Forms.Button
        End Get
    End Property

    Public ReadOnly Property cTXT_Loss() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            cTXT_Loss = New System.Windows.Forms.TextBox
        End Get
    End Property

    Public ReadOnly Property cLBL_Loss() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            cLBL_Loss = New System.Windows.Forms.Label
        End Get
    End Property

    ''' <summary>
    ''' The transient model combo is a new AFTComboBox on each read. Its list and selection are lost
    ''' as soon as the caller drops the reference.
    ''' </summary>
    Public ReadOnly Property cCMB_TransientModel() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_TransientModel
        Get
            cCMB_TransientModel = New AFTComboBox
        End Get
    End Property

    ''' <summary>
    ''' The None and Ignore transient options are real form controls. The no-reflections option
    ''' below is a new button on each read.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_None() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_ApplyTransient_None
        Get
            cOPT_ApplyTransient_None = OPT_ApplyTransient_None
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransient_Ignore() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_ApplyTransient_Ignore
        Get
            cOPT_ApplyTransient_Ignore = OPT_ApplyTransient_Ignore
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransient_NoReflections() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_ApplyTransient_NoReflections
        Get
            cOPT_ApplyTransient_NoReflections = New System.Windows.Forms.RadioButton
        End Get
    End Property

    ''' <summary>
    ''' All four transient start modes (time, single, dual cyclic, dual sequential) map to real
    ''' option buttons on this form.
    ''' </summary>
    Public ReadOnly Property cOPT_StartTransient_Time() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_StartTransient_Time
        Get
            cOPT_StartTransient_Time = OPT_StartTransient_Time
        End Get
    End Property

    Public ReadOnly Property cOPT_StartTransient_Single() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_StartTransient_Single
        Get
            cOPT_StartTransient_Single = OPT_StartTransient_Single
        End Get
    End Property

    Public ReadOnly Property cOPT_StartTransient_DualCyclic() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_StartTransient_DualCyclic
        Get
            cOPT_StartTransient_DualCyclic = OPT_StartTransient_DualCyclic
        End Get
    End Property

    Public ReadOnly Property cOPT_StartTransient_DualSequential() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_StartTransient_DualSequential
        Get
            cOPT_StartTransient_DualSequential = OPT_StartTransient_DualSequential
        End Get
    End Property

    ''' <summary>
    ''' From here to the second-event block, each property hands out the first event tab, its panel,
    ''' labels, combos and value box as the form's actual controls.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_FirstEvent() As RENVEVIATabPage Implements iCommonJunctionTransientForm.cTAB_Event_FirstEvent
        Get
            cTAB_Event_FirstEvent = TAB_Event_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cFRM_EventTab_First() As System.Windows.Forms.Panel Implements iCommonJunctionTransientForm.cFRM_EventTab_First
        Get
            cFRM_EventTab_First = FRM_EventTab_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventParameter_FirstEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientForm.cLBL_EventParameter_FirstEvent
        Get
            cLBL_EventParameter_FirstEvent = LBL_EventParameter_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_Operator_FirstEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientForm.cLBL_Operator_FirstEvent
        Get
            cLBL_Operator_FirstEvent = LBL_Operator_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventValue_FirstEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientForm.cLBL_EventValue_FirstEvent
        Get
            cLBL_EventValue_FirstEvent = LBL_EventValue_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventFirstObject_FirstEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientForm.cLBL_EventFirstObject_FirstEvent
        Get
            cLBL_EventFirstObject_FirstEvent = LBL_EventFirstObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventSecondObject_FirstEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientForm.cLBL_EventSecondObject_FirstEvent
        Get
            cLBL_EventSecondObject_FirstEvent = LBL_EventSecondObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventParameter_FirstEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventParameter_FirstEvent
        Get
            cCMB_EventParameter_FirstEvent = CMB_EventParameter_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventOperator_FirstEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventOperator_FirstEvent
        Get
            cCMB_EventOperator_FirstEvent = CMB_EventOperator_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cTXT_EventValue_FirstEvent() As System.Windows.Forms.TextBox Implements iCommonJunctionTransientForm.cTXT_EventValue_FirstEvent
        Get
            cTXT_EventValue_FirstEvent = TXT_EventValue_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventValueUnits_FirstEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventValueUnits_FirstEvent
        Get
            cCMB_EventValueUnits_FirstEvent = CMB_EventValueUnits_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstObject_FirstEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventFirstObject_FirstEvent
        Get
            cCMB_EventFirstObject_FirstEvent = CMB_EventFirstObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstLocation_FirstEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventFirstLocation_FirstEvent
        Get
            cCMB_EventFirstLocation_FirstEvent = CMB_EventFirstLocation_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondObject_FirstEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventSecondObject_FirstEvent
        Get
            cCMB_EventSecondObject_FirstEvent = CMB_EventSecondObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondLocation_FirstEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventSecondLocation_FirstEvent
        Get
            cCMB_EventSecondLocation_FirstEvent = CMB_EventSecondLocation_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' The second event's tab, panel, labels and combos mirror the first-event set and are also
    ''' real form controls.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_SecondEvent() As RENVEVIATabPage Implements iCommonJunctionTransientForm.cTAB_Event_SecondEvent
        Get
            cTAB_Event_SecondEvent = TAB_Event_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cFRM_EventTab_Second() As System.Windows.Forms.Panel Implements iCommonJunctionTransientForm.cFRM_EventTab_Second
        Get
            cFRM_EventTab_Second = FRM_EventTab_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventParameter_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientForm.cLBL_EventParameter_SecondEvent
        Get
            cLBL_EventParameter_SecondEvent = LBL_EventParameter_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_Operator_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientForm.cLBL_Operator_SecondEvent
        Get
            cLBL_Operator_SecondEvent = LBL_Operator_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventValue_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientForm.cLBL_EventValue_SecondEvent
        Get
            cLBL_EventValue_SecondEvent = LBL_EventValue_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventFirstObject_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientForm.cLBL_EventFirstObject_SecondEvent
        Get
            cLBL_EventFirstObject_SecondEvent = LBL_EventFirstObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventSecondObject_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientForm.cLBL_EventSecondObject_SecondEvent
        Get
            cLBL_EventSecondObject_SecondEvent = LBL_EventSecondObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventParameter_SecondEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventParameter_SecondEvent
        Get
            cCMB_EventParameter_SecondEvent = CMB_EventParameter_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventOperator_SecondEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventOperator_SecondEvent
        Get
            cCMB_EventOperator_SecondEvent = CMB_EventOperator_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cTXT_EventValue_SecondEvent() As System.Windows.Forms.TextBox Implements iCommonJunctionTransientForm.cTXT_EventValue_SecondEvent
        Get
            cTXT_EventValue_SecondEvent = TXT_EventValue_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventValueUnits_SecondEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventValueUnits_SecondEvent
        Get
            cCMB_EventValueUnits_SecondEvent = CMB_EventValueUnits_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstObject_SecondEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventFirstObject_SecondEvent
        Get
            cCMB_EventFirstObject_SecondEvent = CMB_EventFirstObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstLocation_SecondEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventFirstLocation_SecondEvent
        Get
            cCMB_EventFirstLocation_SecondEvent = CMB_EventFirstLocation_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondObject_SecondEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventSecondObject_SecondEvent
        Get
            cCMB_EventSecondObject_SecondEvent = CMB_EventSecondObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondLocation_SecondEvent() As AFTComboBox Implements iCommonJunctionTransientForm.cCMB_EventSecondLocation_SecondEvent
        Get
            cCMB_EventSecondLocation_SecondEvent = CMB_EventSecondLocation_SecondEvent
        End Get
    End Property

    ''' <summary>
    ''' The absolute and relative transient options are real controls. They are separate from the
    ''' failure-transient pair further down, which returns Nothing.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransient_Absolute() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_AbsoluteTransient_Absolute
        Get
            cOPT_AbsoluteTransient_Absolute = OPT_AbsoluteTransient_Absolute
        End Get
    End Property

    Public ReadOnly Property cOPT_AbsoluteTransient_Relative() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_AbsoluteTransient_Relative
        Get
            cOPT_AbsoluteTransient_Relative = OPT_AbsoluteTransient_Relative
        End Get
    End Property

    Public ReadOnly Property cTAB_TransientData_FirstTransient() As RENVEVIATabPage Implements iCommonJunctionTransientForm.cTAB_TransientData_FirstTransient
        Get
            cTAB_TransientData_FirstTransient = TAB_TransientData_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cFRM_TransientTab_FirstTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientForm.cFRM_TransientTab_FirstTransient
        Get
            cFRM_TransientTab_FirstTransient = FRM_TransientTab_FirstTransient
        End Get
    End Property

    ''' <summary>
    ''' The first transient grid is the same grid that CheckTransientOnTab and UpdateTransGraph
    ''' (index 0) read from.
    ''' </summary>
    Public ReadOnly Property cGRD_TransientData_FirstTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientForm.cGRD_TransientData_FirstTransient
        Get
            cGRD_TransientData_FirstTransient = GRD_TransientData_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cBTN_EditTransGrid_FirstTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientForm.cBTN_EditTransGrid_FirstTransient
        Get
            cBTN_EditTransGrid_FirstTransient = BTN_EditTransGrid_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cBTN_ShowGraph_FirstTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientForm.cBTN_ShowGraph_FirstTransient
        Get
            cBTN_ShowGraph_FirstTransient = BTN_ShowGraph_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cCHK_RepeatTransient_FirstTransient() As System.Windows.Forms.CheckBox Implements iCommonJunctionTransientForm.cCHK_RepeatTransient_FirstTransient
        Get
            cCHK_RepeatTransient_FirstTransient = CHK_RepeatTransient_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cTAB_TransientData_SecondTransient() As RENVEVIATabPage Implements iCommonJunctionTransientForm.cTAB_TransientData_SecondTransient
        Get
            cTAB_TransientData_SecondTransient = TAB_TransientData_SecondTransient
        End Get
    End Property

    Public ReadOnly Property cFRM_TransientTab_SecondTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientForm.cFRM_TransientTab_SecondTransient
        Get
            cFRM_TransientTab_SecondTransient = FRM_TransientTab_SecondTransient
        End Get
    End Property

    ''' <summary>
    ''' The second transient grid is the one UpdateTransGraph reads when called with index 1.
    ''' </summary>
    Public ReadOnly Property cGRD_TransientData_SecondTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientForm.cGRD_TransientData_SecondTransient
        Get
            cGRD_TransientData_SecondTransient = GRD_TransientData_SecondTransient
        End Get
    End Property

    Public ReadOnly Property cBTN_EditTransGrid_SecondTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientForm.cBTN_EditTransGrid_SecondTransient
        Get
            cBTN_EditTransGrid_SecondTransient = BTN_EditTransGrid_SecondTransient
        End Get
    End Property

    Public ReadOnly Property cBTN_ShowGraph_SecondTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientForm.cBTN_ShowGraph_SecondTransient
        Get
            cBTN_ShowGraph_SecondTransient = BTN_ShowGraph_SecondTransient
        End Get
    End Property

    Public ReadOnly Property cCHK_RepeatTransient_SecondTransient() As System.Windows.Forms.CheckBox Implements iCommonJunctionTransientForm.cCHK_RepeatTransient_SecondTransient
        Get
            cCHK_RepeatTransient_SecondTransient = CHK_RepeatTransient_SecondTransient
        End Get
    End Property

    ''' <summary>
    ''' Each failure-transient property from here to the end of the block returns Nothing. Callers
    ''' must test for Nothing before using any of them, or the member access throws.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_AbsoluteTransientFailure_Absolute
        Get
            cOPT_AbsoluteTransientFailure_Absolute = CType(Nothing, System.Windows.Forms.RadioButton)
        End Get
    End Property

    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Relative() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientForm.cOPT_AbsoluteTransientFailure_Relative
        Get
            cOPT_AbsoluteTransientFailure_Relative = CType(Nothing, System.Windows.Forms.RadioButton)
        End Get
    End Property

    Public ReadOnly Property cTAB_FailureTransientData_ClosingTransient() As RENVEVIATabPage Implements iCommonJunctionTransientForm.cTAB_FailureTransientData_ClosingTransient
        Get
            cTAB_FailureTransientData_ClosingTransient = CType(Nothing, RENVEVIATabPage)
        End Get
    End Property

    Public ReadOnly Property cFRM_FailureTransientTab_ClosingTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientForm.cFRM_FailureTransientTab_ClosingTransient
        Get
            cFRM_FailureTransientTab_ClosingTransient = CType(Nothing, System.Windows.Forms.Panel)
        End Get
    End Property

    Public ReadOnly Property cGRD_FailureTransientData_ClosingTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientForm.cGRD_FailureTransientData_ClosingTransient
        Get
            cGRD_FailureTransientData_ClosingTransient = CType(Nothing, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        End Get
    End Property

    Public ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientForm.cBTN_EditFailureTransGrid_ClosingTransient
        Get
            cBTN_EditFailureTransGrid_ClosingTransient = CType(Nothing, System.Windows.Forms.Button)
        End Get
    End Property

    Public ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientForm.cBTN_ShowFailureGraph_ClosingTransient
        Get
            cBTN_ShowFailureGraph_ClosingTransient = CType(Nothing, System.Windows.Forms.Button)
        End Get
    End Property

    Public ReadOnly Property cTAB_FailureTransientData_OpeningTransient() As RENVEVIATabPage Implements iCommonJunctionTransientForm.cTAB_FailureTransientData_OpeningTransient
        Get
            cTAB_FailureTransientData_OpeningTransient = CType(Nothing, RENVEVIATabPage)
        End Get
    End Property

    Public ReadOnly Property cFRM_FailureTransientTab_OpeningTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientForm.cFRM_FailureTransientTab_OpeningTransient
        Get
            cFRM_FailureTransientTab_OpeningTransient = CType(Nothing, System.Windows.Forms.Panel)
        End Get
    End Property

    Public ReadOnly Property cGRD_FailureTransientData_OpeningTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientForm.cGRD_FailureTransientData_OpeningTransient
        Get
            cGRD_FailureTransientData_OpeningTransient = CType(Nothing, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        End Get
    End Property

    Public ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientForm.cBTN_EditFailureTransGrid_OpeningTransient
        Get
            cBTN_EditFailureTransGrid_OpeningTransient = CType(Nothing, System.Windows.Forms.Button)
        End Get
    End Property

    Public ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientForm.cBTN_ShowFailureGraph_OpeningTransient
        Get
            cBTN_ShowFailureGraph_OpeningTransient = CType(Nothing, System.Windows.Forms.Button)
        End Get
    End Property

    ''' <summary>
    ''' Runs when the form is closing. An exception thrown by DisposeControls is caught and dropped,
    ''' so the close still completes.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            DisposeControls(Me)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stores the usage mode in mvarFormUsage. The setter has one side effect, described below.
    ''' </summary>
    Public Property FormUsage As specwinUsageEnum
        Get
            Return mvarFormUsage
        End Get
        Set(value As specwinUsageEnum)
            mvarFormUsage = value

            ' Only the global-edit mode touches the status tab. Setting a different mode later
            ' does not make the tab visible again.
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                TAB_Status.TabVisible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Marks the transient tab with an icon when the first transient grid holds varying Y data, and
    ''' clears the mark otherwise. Under On Error Resume Next, a failing step is skipped. If the
    ''' grid transfer or the variation check fails, HaveData keeps its default of False and the tab
    ''' is shown unmarked.
    ''' </summary>
    Private Sub CheckTransientOnTab()
        On Error Resume Next

        Dim TransData As CRawDataSet
        Dim HaveData As Boolean

        Dim tabctl As RENVEVIATabPage
        ' tabctl refers to TAB_Transient itself, so the tab's text is read and rewritten on the
        ' same object.
        tabctl = TAB_Transient

        'Get and load the transient data set

        If OPT_ApplyTransient_None.Checked Then
            ' The data set is a temporary copy used only to test the grid contents. It has one Y
            ' group, large-time X units from the preferred units and "None" as its Y units. It is
            ' released right after the check.
            TransData = New CRawDataSet
            With TransData
                .ResetNumYGroups(1)

                .XUnits = COMPDATA.ParameterData.PreferredUnits(ParameterEnum.TimeLarge)
                .YUnits(1) = "None"

                .TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 1, 1, 0)

                ' YDataVaries(1) decides the mark. The grid must hold Y values that differ, so an
                ' empty grid does not count as data.
                HaveData = .YDataVaries(1)
            End With
            TransData = Nothing
        Else
            ' When the None option is not checked, the grid is not examined at all and the tab is
            ' shown unmarked.
            HaveData = False
        End If


        If HaveData Then
            tabctl.ImageIndex = 1
            ' Both branches trim the current text before padding it, so repeated calls never pile
            ' up spaces. A tab titled "Transient" becomes "Transient  " with the icon, or "
            ' Transient  " without it.
            tabctl.Text = $"{TAB_Transient.Text.Trim}  "
        Else
            tabctl.ImageIndex = -1
            tabctl.Text = $"  {TAB_Transient.Text.Trim}  "
        End If

        tabctl = Nothing

    End Sub
    ''' <summary>
    ''' Rebuilds the transient grid headers when focus leaves the surface pressure units combo.
    ''' Because it runs on Leave, the headers update once the user moves away, not on every
    ''' selection change.
    ''' </summary>
    Private Sub CMB_SurfacePressureUnits_Leave(eventSender As Object, eventArgs As EventArgs) Handles CMB_SurfacePressureUnits.Leave
        LoadTransientGridHeaders()
    End Sub
    ''' <summary>
    ''' Loads the custom junction at CustomIndex into FormJctObj and fills the controls from it.
    ''' When EXE_Mode is False, errors are not suppressed and reach the caller.
    ''' </summary>
    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)

        'GET THE DATA OUT OF THE CUSTOM JUNCTION OBJECT

        Dim repeatFlag As Integer
        Dim repeatID As String = ""
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' LoadFlag stays True for the whole load and is cleared afterwards. Code that checks it
        ' can tell that control changes come from loading, not from the user.
        LoadFlag = True

        With COMPDATA.CustomJctObj(CustomIndex)
            ' The custom object is prepared before its data is copied. repeatFlag and repeatID are
            ' passed ByRef but are not read again in this method.
            .SetUpCustomData(repeatFlag, repeatID)

            FormJctObj.SetInternalToCustomJct(COMPDATA.CustomJctObj(CustomIndex))
            ' OriginalCustomData is a snapshot taken right after the copy, before any user edits.
            ' It records the starting state of the custom junction type data.
            OriginalCustomData = FormJctObj.JWeir.BuildJctTypeData(True)

            FormJctObj.CustomName = COMPDATA.CustomJctObj(CustomIndex).CustomName

            ' The custom object's prepared data is unloaded only after FormJctObj has its copy, so
            ' the copy is taken from the prepared state.
            COMPDATA.CustomJctObj(CustomIndex).UnloadCustomData()

            ' Load_WeirData runs last, so the controls show what FormJctObj holds after the name
            ' has been set.
            Load_WeirData()
        End With

        LoadFlag = False

        ' Highlighting is toggled twice only when it is already on. This reapplies it to the newly
        ' loaded controls and leaves its on/off state unchanged.
        If HighlightOn Then ToggleHighlightTwice()

    End Sub
    ''' <summary>
    ''' Puts the dialog into view-only mode. OK is hidden, Cancel becomes Close, and jumping,
    ''' same-as and custom-list selection are disabled.
    ''' </summary>
    Private Sub SetupReadOnly()
        BTN_OK.Visible = False

        BTN_Cancel.Text = "Close"
        BTN_Jump.Enabled = False

        CMB_SameAs.Enabled = False
        LBL_SameAs.Enabled = False

        CMB_CustomList.Enabled = False
        LBL_CustomList.Enabled = False


        ' The read-only label is moved to the hidden OK button's position, so it takes that
        ' button's place.
        With LBL_ReadOnly
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With

    End Sub
    ''' <summary>
    ''' Entry point for editing a custom junction. The data must be loaded before ShowDialog,
    ''' because ShowDialog blocks until the dialog is hidden or closed. The dialog opens modally
    ''' over LocalParentForm.
    ''' </summary>
    Friend Sub ShowCustomJctEdit(ByRef LocalParentForm As Form, ByRef CustomIndex As Integer) Implements iOverrideCustomJctEditForm.cShowCustomJctEdit
        If EXE_Mode Then
            On Error Resume Next
        End If

        LoadDataFromCustomObj(CustomIndex)

        Me.ShowDialog(LocalParentForm)

    End Sub
    ''' <summary>
    ''' Rebuilds transient set Index in FormJctObj.JWeir from grid Index and graphs it. Index 0 uses
    ''' the first grid and 1 the second; any other value does nothing. Existing points for that set
    ''' are cleared first, so the graph reflects only the current grid.
    ''' </summary>
    Private Sub UpdateTransGraph(ByRef Index As Integer)
        Dim Row As Integer
        Select Case Index
            Case 0
                With GRD_TransientData_FirstTransient
                    FormJctObj.JWeir.ClearAllTransientData(Index, False)

                    ' Row 0 is the header, so data rows start at 1. A row is added only when both
                    ' column 1 and column 2 are numeric, and other rows are skipped silently. For
                    ' example, rows ("0","1"), ("x","2") and ("5","3") produce two points, (0,1)
                    ' and (5,3).
                    For Row = 1 To .Rows - 1
                        If IsNumeric(.TextMatrix(Row, 1)) AndAlso IsNumeric(.TextMatrix(Row, 2)) Then
                            FormJctObj.JWeir.AddTransientData(Index, CSingle(.TextMatrix(Row, 1), False, False), CSingle(.TextMatrix(Row, 2), False, False))
                        End If
                    Next Row

                End With

                ' The graph is shown only when at least one row was accepted. The units are taken
                ' from the header row's column captions, so the graph labels match the grid
                ' headers.
                With FormJctObj.JWeir(Index)
                    If .NumDataPoints > 0 Then
                        .XUnits = GRD_TransientData_FirstTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_FirstTransient.TextMatrix(0, 2)

                        With FormJctObj.JWeir
                            ' The graph title is built from the junction number, as "Junction J"
                            ' followed by the number and " Transient Data".
                            DisplayQuickGraphData(Me, .TransientData(Index), "", "", "Junction J" & ToSTR(FormJctObj.Number) & " Transient Data", 0, "", "", "", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F)
                        End With
                    End If
                End With
            ' Same steps as index 0, but reads the second transient grid.
            Case 1
                With GRD_TransientData_SecondTransient
                    FormJctObj.JWeir.ClearAllTransientData(Index, False)

                    For Row = 1 To .Rows - 1
                        If IsNumeric(.TextMatrix(Row, 1)) AndAlso IsNumeric(.TextMatrix(Row, 2)) Then
                            FormJctObj.JWeir.AddTransientData(Index, CSingle(.TextMatrix(Row, 1), False, False), CSingle(.TextMatrix(Row, 2), False, False))
                        End If
                    Next Row

                End With

                ' If no numeric rows were found, no graph is shown and the cleared set stays
                ' empty.
                With FormJctObj.JWeir(Index)
                    If .NumDataPoints > 0 Then
                        .XUnits = GRD_TransientData_SecondTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_SecondTransient.TextMatrix(0, 2)

                        With FormJctObj.JWeir
                            DisplayQuickGraphData(Me, .TransientData(Index), "", "", "Junction J" & ToSTR(FormJctObj.Number) & " Transient Data", 0, "", "", "", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F)
                        End With
                    End If

                End With

        End Select

    End Sub

    ''' <summary>
    ''' Opens the grid edit menu just below the button (x 0, y equal to the button's height). The
    ''' add-time item is hidden for area grids. The menu's Tag records "Upstream" so the menu knows
    ''' which area grid it is acting on.
    ''' </summary>
    Private Sub BTN_EditUpstreamAreaGrid_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_EditUpstreamAreaGrid.Click
        mAddTime.Visible = False
        mEditGrid.Tag = "Upstream"
        mEditGrid.Show(CType(eventSender, Control), 0, CType(eventSender, Button).Height)
    End Sub
    ''' <summary>
    ''' The same as the upstream handler, but the Tag records "Downstream".
    ''' </summary>
    Private Sub BTN_EditDownstreamAreaGrid_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_EditDownstreamAreaGrid.Click
        mAddTime.Visible = False
        mEditGrid.Tag = "Downstream"
        mEditGrid.Show(CType(eventSender, Control), 0, CType(eventSender, Button).Height)
    End Sub
    ''' <summary>
    ''' Rebuilds the upstream area grid headers from the units text as soon as the selection
    ''' changes.
    ''' </summary>
    Private Sub CMB_UpstreamAreaUnits_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMB_UpstreamAreaUnits.SelectedIndexChanged
        LoadAreaGridHeaders(GRD_UpstreamArea, CMB_UpstreamAreaUnits.Text)
    End Sub
    Private Sub CMB_DownstreamAreaUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_DownstreamAreaUnits.SelectedIndexChanged
        LoadAreaGridHeaders(GRD_DownstreamArea, CMB_DownstreamAreaUnits.Text)
    End Sub
    ''' <summary>
    ''' Handles the upstream weir height units combo and refreshes both area grids. Each grid keeps
    ''' its own area units text, so only the headers are rebuilt and the units are not changed.
    ''' </summary>
    Private Sub CMB_TankHeightUnits_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMB_UpstreamWeirHeightUnits.SelectedIndexChanged

        LoadAreaGridHeaders(GRD_UpstreamArea, CMB_UpstreamAreaUnits.Text)
        LoadAreaGridHeaders(GRD_DownstreamArea, CMB_DownstreamAreaUnits.Text)

    End Sub


    ''' <summary>
    ''' Sets Cancelled and hides the form instead of closing it. Hiding ends ShowDialog but keeps
    ''' the form alive, so the caller can still read Cancelled afterwards.
    ''' </summary>
    Private Sub BTN_Cancel_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Cancel.Click

        Cancelled = True
        SuppressClearOutput = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Clears the notes and refreshes the notes tab indicator, so the tab no longer shows notes as
    ''' present.
    ''' </summary>
    Private Sub BTN_ClearText_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_ClearText.Click

        TXT_Notes.Text = ""
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)

    End Sub

    ''' <summary>
    ''' Updates the notes tab indicator when focus leaves the notes box. The indicator therefore
    ''' follows typed edits without reacting to every keystroke.
    ''' </summary>
    Private Sub TXT_Notes_Leave(eventSender As Object, eventArgs As EventArgs) Handles TXT_Notes.Leave
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

    ''' <summary>
    ''' Opens the help topic for this dialog through Get_Help, using the fixed topic number 625.
    ''' </summary>
    Private Sub BTN_Help_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Help.Click
        Get_Help(625)
    End Sub
End Class
