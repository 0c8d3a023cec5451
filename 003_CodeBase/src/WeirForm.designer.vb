Partial Class WeirForm
	Inherits System.Windows.Forms.Form

    Friend WithEvents TAB_Specs As RENVEVIATab
    Friend WithEvents TAB_WeirModel As RENVEVIATabPage
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents FRM_UpstreamArea As System.Windows.Forms.GroupBox
    Public WithEvents OPT_UpstreamArea_Constant As System.Windows.Forms.RadioButton
    Public WithEvents OPT_UpstreamArea_Variable As System.Windows.Forms.RadioButton
    Public WithEvents CMB_UpstreamAreaUnits As AFTComboBox
    Public WithEvents TXT_UpstreamArea As System.Windows.Forms.TextBox
    Public WithEvents GRD_UpstreamArea As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents TXT_UpstreamWeirHeight As System.Windows.Forms.TextBox
    Public WithEvents CMB_UpstreamWeirHeightUnits As AFTComboBox
    Public WithEvents CMB_SurfacePressureUnits As AFTComboBox
    Public WithEvents TXT_SurfacePressure As System.Windows.Forms.TextBox
    Public WithEvents IMG_WeirSchematic As System.Windows.Forms.PictureBox
    Public WithEvents LBL_TankHeightExplanation As System.Windows.Forms.Label
    Public WithEvents LBL_UpstreamWeirHeight As System.Windows.Forms.Label
    Public WithEvents LBL_SurfacePressure As System.Windows.Forms.Label
    Friend WithEvents TAB_Transient As RENVEVIATabPage
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents FRM_TransientData As System.Windows.Forms.GroupBox
    Public WithEvents OPT_AbsoluteTransient_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents OPT_AbsoluteTransient_Relative As System.Windows.Forms.RadioButton
    Public WithEvents FRM_TransientTab_FirstTransient As System.Windows.Forms.Panel
    Public WithEvents BTN_ShowGraph_FirstTransient As System.Windows.Forms.Button
    Public WithEvents CHK_RepeatTransient_FirstTransient As System.Windows.Forms.CheckBox
    Public WithEvents GRD_TransientData_FirstTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_TransientTab_SecondTransient As System.Windows.Forms.Panel
    Public WithEvents CHK_RepeatTransient_SecondTransient As System.Windows.Forms.CheckBox
    Public WithEvents BTN_ShowGraph_SecondTransient As System.Windows.Forms.Button
    Public WithEvents GRD_TransientData_SecondTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_Event As System.Windows.Forms.GroupBox
    Public WithEvents OPT_StartTransient_DualCyclic As System.Windows.Forms.RadioButton
    Public WithEvents OPT_StartTransient_Time As System.Windows.Forms.RadioButton
    Public WithEvents OPT_StartTransient_Single As System.Windows.Forms.RadioButton
    Public WithEvents OPT_StartTransient_DualSequential As System.Windows.Forms.RadioButton
    Public WithEvents FRM_EventTab_FirstEvent As System.Windows.Forms.Panel
    Public WithEvents CMB_EventParameter_FirstEvent As AFTComboBox
    Public WithEvents CMB_EventValueUnits_FirstEvent As AFTComboBox
    Public WithEvents TXT_EventValue_FirstEvent As System.Windows.Forms.TextBox
    Public WithEvents CMB_EventFirstLocation_FirstEvent As AFTComboBox
    Public WithEvents CMB_EventFirstObject_FirstEvent As AFTComboBox
    Public WithEvents CMB_EventSecondLocation_FirstEvent As AFTComboBox
    Public WithEvents CMB_EventSecondObject_FirstEvent As AFTComboBox
    Public WithEvents CMB_EventOperator_FirstEvent As AFTComboBox
    Public WithEvents LBL_EventParameter_FirstEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventValue_FirstEvent As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mAddTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mChangeMaxDataPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.IML_WeirTypes = New System.Windows.Forms.ImageList(Me.components)
        Me.LBL_JctNumber = New System.Windows.Forms.Label()
        Me.TXT_JctNumber = New System.Windows.Forms.TextBox()
        Me.LBL_Name = New System.Windows.Forms.Label()
        Me.CMB_Name = New AFTComboBox()
        Me.LBL_CustomList = New System.Windows.Forms.Label()
        Me.CMB_CustomList = New AFTComboBox()
        Me.LBL_SameAs = New System.Windows.Forms.Label()
        Me.CMB_SameAs = New AFTComboBox()
        Me.BTN_Jump = New System.Windows.Forms.Button()
        Me.LBL_ReadOnly = New System.Windows.Forms.Label()
        Me.FRM_Pipes = New System.Windows.Forms.GroupBox()
        Me.LBL_UpstreamPipe = New System.Windows.Forms.Label()
        Me.LBL_ConnectedPipe_Upstream = New System.Windows.Forms.Label()
        Me.LBL_DownstreamPipe = New System.Windows.Forms.Label()
        Me.LBL_ConnectedPipe_Downstream = New System.Windows.Forms.Label()
        Me.FRM_Elevation = New System.Windows.Forms.GroupBox()
        Me.LBL_ElevationIn = New System.Windows.Forms.Label()
        Me.TXT_Elevation = New System.Windows.Forms.TextBox()
        Me.CMB_ElevationUnits = New AFTComboBox()
        Me.LBL_ElevationOut = New System.Windows.Forms.Label()
        Me.TXT_ElevationOut = New System.Windows.Forms.TextBox()
        Me.CHK_ElevationSame = New System.Windows.Forms.CheckBox()
        Me.TAB_Specs = New RENVEVIATab()
        Me.TAB_WeirModel = New RENVEVIATabPage()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.LBL_WeirType = New System.Windows.Forms.Label()
        Me.CMB_WeirType = New AFTComboBox()
        Me.LBL_NumContractions = New System.Windows.Forms.Label()
        Me.CMB_NumContractions = New AFTComboBox()
        Me.LBL_NumContractEx = New System.Windows.Forms.Label()
        Me.LBL_NotchWidth = New System.Windows.Forms.Label()
        Me.TXT_NotchWidth = New System.Windows.Forms.TextBox()
        Me.CMB_NotchWidthUnits = New AFTComboBox()
        Me.LBL_NotchElevation = New System.Windows.Forms.Label()
        Me.TXT_NotchElevation = New System.Windows.Forms.TextBox()
        Me.CMB_NotchElevation = New AFTComboBox()
        Me.LBL_ChannelWidth = New System.Windows.Forms.Label()
        Me.TXT_ChannelWidth = New System.Windows.Forms.TextBox()
        Me.CMB_ChannelWidthUnits = New AFTComboBox()
        Me.LBL_TankHeightExplanation = New System.Windows.Forms.Label()
        Me.IMG_WeirSchematic = New System.Windows.Forms.PictureBox()
        Me.FRM_UpstreamDef = New System.Windows.Forms.GroupBox()
        Me.LBL_UpstreamWeirHeight = New System.Windows.Forms.Label()
        Me.TXT_UpstreamWeirHeight = New System.Windows.Forms.TextBox()
        Me.CMB_UpstreamWeirHeightUnits = New AFTComboBox()
        Me.LBL_UpstreamBottomElevation = New System.Windows.Forms.Label()
        Me.TXT_UpstreamBottomElevation = New System.Windows.Forms.TextBox()
        Me.CMB_UpstreamBottomElevation = New AFTComboBox()
        Me.LBL_SurfacePressure = New System.Windows.Forms.Label()
        Me.TXT_SurfacePressure = New System.Windows.Forms.TextBox()
        Me.CMB_SurfacePressureUnits = New AFTComboBox()
        Me.FRM_UpstreamArea = New System.Windows.Forms.GroupBox()
        Me.OPT_UpstreamArea_Constant = New System.Windows.Forms.RadioButton()
        Me.TXT_UpstreamArea = New System.Windows.Forms.TextBox()
        Me.CMB_UpstreamAreaUnits = New AFTComboBox()
        Me.OPT_UpstreamArea_Variable = New System.Windows.Forms.RadioButton()
        Me.BTN_EditUpstreamAreaGrid = New RENVEVIAButtonSplit()
        Me.GRD_UpstreamArea = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.FRM_DownstreamDef = New System.Windows.Forms.GroupBox()
        Me.LBL_DownstreamBottomElevation = New System.Windows.Forms.Label()
        Me.TXT_DownstreamBottomElevation = New System.Windows.Forms.TextBox()
        Me.CMB_DownstreamBottomElevation = New AFTComboBox()
        Me.FRM_DownstreamArea = New System.Windows.Forms.GroupBox()
        Me.OPT_DownstreamArea_Infinite = New System.Windows.Forms.RadioButton()
        Me.OPT_DownstreamArea_Constant = New System.Windows.Forms.RadioButton()
        Me.TXT_DownstreamArea = New System.Windows.Forms.TextBox()
        Me.CMB_DownstreamAreaUnits = New AFTComboBox()
        Me.OPT_DownstreamArea_Variable = New System.Windows.Forms.RadioButton()
        Me.BTN_EditDownstreamAreaGrid = New RENVEVIAButtonSplit()
        Me.GRD_DownstreamArea = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.TAB_Transient = New RENVEVIATabPage()
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
        Me.FRM_ApplyTransient = New System.Windows.Forms.GroupBox()
        Me.OPT_ApplyTransient_None = New System.Windows.Forms.RadioButton()
        Me.OPT_ApplyTransient_Ignore = New System.Windows.Forms.RadioButton()
        Me.FRM_TransientData = New System.Windows.Forms.GroupBox()
        Me.OPT_AbsoluteTransient_Absolute = New System.Windows.Forms.RadioButton()
        Me.OPT_AbsoluteTransient_Relative = New System.Windows.Forms.RadioButton()
        Me.TAB_TransientData = New RENVEVIATab()
        Me.TAB_TransientData_FirstTransient = New RENVEVIATabPage()
        Me.FRM_TransientTab_FirstTransient = New System.Windows.Forms.Panel()
        Me.CHK_RepeatTransient_FirstTransient = New System.Windows.Forms.CheckBox()
        Me.BTN_EditTransGrid_FirstTransient = New RENVEVIAButtonSplit()
        Me.BTN_ShowGraph_FirstTransient = New System.Windows.Forms.Button()
        Me.GRD_TransientData_FirstTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.TAB_TransientData_SecondTransient = New RENVEVIATabPage()
        Me.FRM_TransientTab_SecondTransient = New System.Windows.Forms.Panel()
        Me.CHK_RepeatTransient_SecondTransient = New System.Windows.Forms.CheckBox()
        Me.BTN_EditTransGrid_SecondTransient = New RENVEVIAButtonSplit()
        Me.BTN_ShowGraph_SecondTransient = New System.Windows.Forms.Button()
        Me.GRD_TransientData_SecondTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.FRM_Event = New System.Windows.Forms.GroupBox()
        Me.OPT_StartTransient_Time = New System.Windows.Forms.RadioButton()
        Me.OPT_StartTransient_Single = New System.Windows.Forms.RadioButton()
        Me.OPT_StartTransient_DualSequential = New System.Windows.Forms.RadioButton()
        Me.OPT_StartTransient_DualCyclic = New System.Windows.Forms.RadioButton()
        Me.TAB_Event = New RENVEVIATab()
        Me.TAB_Event_FirstEvent = New RENVEVIATabPage()
        Me.FRM_EventTab_FirstEvent = New System.Windows.Forms.Panel()
        Me.LBL_EventParameter_FirstEvent = New System.Windows.Forms.Label()
        Me.CMB_EventParameter_FirstEvent = New AFTComboBox()
        Me.LBL_EventValue_FirstEvent = New System.Windows.Forms.Label()
        Me.CMB_EventOperator_FirstEvent = New AFTComboBox()
        Me.TXT_EventValue_FirstEvent = New System.Windows.Forms.TextBox()
        Me.CMB_EventValueUnits_FirstEvent = New AFTComboBox()
        Me.LBL_Operator_FirstEvent = New System.Windows.Forms.Label()
        Me.LBL_EventFirstObject_FirstEvent = New System.Windows.Forms.Label()
        Me.CMB_EventFirstLocation_FirstEvent = New AFTComboBox()
        Me.CMB_EventFirstObject_FirstEvent = New AFTComboBox()
        Me.LBL_EventSecondObject_FirstEvent = New System.Windows.Forms.Label()
        Me.CMB_EventSecondLocation_FirstEvent = New AFTComboBox()
        Me.CMB_EventSecondObject_FirstEvent = New AFTComboBox()
        Me.TAB_Event_SecondEvent = New RENVEVIATabPage()
        Me.FRM_EventTab_SecondEvent = New System.Windows.Forms.Panel()
        Me.LBL_EventParameter_SecondEvent = New System.Windows.Forms.Label()
        Me.CMB_EventParameter_SecondEvent = New AFTComboBox()
        Me.LBL_EventValue_SecondEvent = New System.Windows.Forms.Label()
        Me.CMB_EventOperator_SecondEvent = New AFTComboBox()
        Me.TXT_EventValue_SecondEvent = New System.Windows.Forms.TextBox()
        Me.CMB_EventValueUnits_SecondEvent = New AFTComboBox()
        Me.LBL_Operator_SecondEvent = New System.Windows.Forms.Label()
        Me.LBL_EventFirstObject_SecondEvent = New System.Windows.Forms.Label()
        Me.CMB_EventFirstLocation_SecondEvent = New AFTComboBox()
        Me.CMB_EventFirstObject_SecondEvent = New AFTComboBox()
        Me.LBL_EventSecondObject_SecondEvent = New System.Windows.Forms.Label()
        Me.CMB_EventSecondLocation_SecondEvent = New AFTComboBox()
        Me.CMB_EventSecondObject_SecondEvent = New AFTComboBox()
        Me.TAB_Optional = New RENVEVIATabPage()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.FRM_SpecialCondition = New System.Windows.Forms.GroupBox()
        Me.OPT_SpecialCondition_None = New System.Windows.Forms.RadioButton()
        Me.OPT_SpecialCondition_IgnoreWeir = New System.Windows.Forms.RadioButton()
        Me.FRM_Display = New System.Windows.Forms.GroupBox()
        Me.CHK_DisplayNumber = New System.Windows.Forms.CheckBox()
        Me.CHK_DisplayName = New System.Windows.Forms.CheckBox()
        Me.FRM_Icon = New System.Windows.Forms.GroupBox()
        Me.CHK_DefaultIconSize = New System.Windows.Forms.CheckBox()
        Me.IMG_Icon = New System.Windows.Forms.PictureBox()
        Me.LBL_IconSize = New System.Windows.Forms.Label()
        Me.CMB_IconSize = New AFTComboBox()
        Me.BTN_ChangeIcon = New System.Windows.Forms.Button()
        Me.FRM_InitialHead = New System.Windows.Forms.GroupBox()
        Me.OPT_InitialPressure_Pressure = New System.Windows.Forms.RadioButton()
        Me.OPT_InitialPressure_Head = New System.Windows.Forms.RadioButton()
        Me.TXT_InitialPressure = New System.Windows.Forms.TextBox()
        Me.CMB_InitialPressureUnits = New AFTComboBox()
        Me.LBL_InitialTemperature = New System.Windows.Forms.Label()
        Me.TXT_InitialTemperature = New System.Windows.Forms.TextBox()
        Me.CMB_InitialTemperatureUnits = New AFTComboBox()
        Me.CHK_ReferencePressure = New System.Windows.Forms.CheckBox()
        Me.FRM_ReferencePressure = New System.Windows.Forms.GroupBox()
        Me.TXT_ReferencePressure = New System.Windows.Forms.TextBox()
        Me.CMB_ReferencePressureUnits = New AFTComboBox()
        Me.TAB_Notes = New RENVEVIATabPage()
        Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel()
        Me.TXT_Notes = New System.Windows.Forms.TextBox()
        Me.BTN_ClearText = New System.Windows.Forms.Button()
        Me.TAB_Status = New RENVEVIATabPage()
        Me._FRM_TabFolder_5 = New System.Windows.Forms.Panel()
        Me.LBL_Undefined = New System.Windows.Forms.Label()
        Me.LST_Undefined = New AFTListBox()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.FRM_Pipes.SuspendLayout()
        Me.FRM_Elevation.SuspendLayout()
        Me.TAB_WeirModel.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        Me.FRM_UpstreamDef.SuspendLayout()
        Me.FRM_UpstreamArea.SuspendLayout()
        Me.FRM_DownstreamDef.SuspendLayout()
        Me.FRM_DownstreamArea.SuspendLayout()
        Me.TAB_Transient.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.FRM_ApplyTransient.SuspendLayout()
        Me.FRM_TransientData.SuspendLayout()
        Me.TAB_TransientData_FirstTransient.SuspendLayout()
        Me.FRM_TransientTab_FirstTransient.SuspendLayout()
        Me.TAB_TransientData_SecondTransient.SuspendLayout()
        Me.FRM_TransientTab_SecondTransient.SuspendLayout()
        Me.FRM_Event.SuspendLayout()
        Me.TAB_Event_FirstEvent.SuspendLayout()
        Me.FRM_EventTab_FirstEvent.SuspendLayout()
        Me.TAB_Event_SecondEvent.SuspendLayout()
        Me.FRM_EventTab_SecondEvent.SuspendLayout()
        Me.TAB_Optional.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.FRM_SpecialCondition.SuspendLayout()
        Me.FRM_Display.SuspendLayout()
        Me.FRM_Icon.SuspendLayout()
        Me.FRM_InitialHead.SuspendLayout()
        Me.FRM_ReferencePressure.SuspendLayout()
        Me.TAB_Notes.SuspendLayout()
        Me._FRM_TabFolder_4.SuspendLayout()
        Me.TAB_Status.SuspendLayout()
        Me._FRM_TabFolder_5.SuspendLayout()
        Me.SuspendLayout()
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mCopy, Me.mClear, Me.mImport, Me.ToolStripSeparator1, Me.mAddTime, Me.ToolStripSeparator2, Me.mChangeMaxDataPoints})
        Me.mEditGrid.Name = "mEditGrid"
        Me.mPaste.Name = "mPaste"
        Me.mPaste.Text = "Paste"
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Text = "Copy"
        Me.mClear.Name = "mClear"
        Me.mClear.Text = "Clear"
        Me.mImport.Name = "mImport"
        Me.mImport.Text = "Import From File..."
        Me.mAddTime.Name = "mAddTime"
        Me.mAddTime.Text = "Add Time Offset..."
        Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
        Me.mChangeMaxDataPoints.Text = "Change Maximum Data Points..."
        Me.LBL_JctNumber.Name = "LBL_JctNumber"
        Me.LBL_JctNumber.Location = New System.Drawing.Point(6, 6)
        Me.LBL_JctNumber.Size = New System.Drawing.Size(165, 20)
        Me.LBL_JctNumber.Text = "Jct Number"
        Me.TXT_JctNumber.Name = "TXT_JctNumber"
        Me.TXT_JctNumber.Location = New System.Drawing.Point(177, 6)
        Me.TXT_JctNumber.Size = New System.Drawing.Size(80, 20)
        Me.LBL_Name.Name = "LBL_Name"
        Me.LBL_Name.Location = New System.Drawing.Point(263, 6)
        Me.LBL_Name.Size = New System.Drawing.Size(165, 20)
        Me.LBL_Name.Text = "Name"
        Me.CMB_Name.Name = "CMB_Name"
        Me.CMB_Name.Location = New System.Drawing.Point(434, 6)
        Me.CMB_Name.Size = New System.Drawing.Size(110, 21)
        Me.LBL_CustomList.Name = "LBL_CustomList"
        Me.LBL_CustomList.Location = New System.Drawing.Point(550, 6)
        Me.LBL_CustomList.Size = New System.Drawing.Size(165, 20)
        Me.LBL_CustomList.Text = "Custom List"
        Me.CMB_CustomList.Name = "CMB_CustomList"
        Me.CMB_CustomList.Location = New System.Drawing.Point(721, 6)
        Me.CMB_CustomList.Size = New System.Drawing.Size(110, 21)
        Me.CMB_CustomList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_SameAs.Name = "LBL_SameAs"
        Me.LBL_SameAs.Location = New System.Drawing.Point(6, 33)
        Me.LBL_SameAs.Size = New System.Drawing.Size(165, 20)
        Me.LBL_SameAs.Text = "Same As"
        Me.CMB_SameAs.Name = "CMB_SameAs"
        Me.CMB_SameAs.Location = New System.Drawing.Point(177, 33)
        Me.CMB_SameAs.Size = New System.Drawing.Size(110, 21)
        Me.BTN_Jump.Name = "BTN_Jump"
        Me.BTN_Jump.Location = New System.Drawing.Point(293, 33)
        Me.BTN_Jump.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Jump.Text = "Jump"
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(374, 33)
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(165, 20)
        Me.LBL_ReadOnly.Text = "Read Only"
        Me.FRM_Pipes.Name = "FRM_Pipes"
        Me.FRM_Pipes.Location = New System.Drawing.Point(6, 62)
        Me.FRM_Pipes.Size = New System.Drawing.Size(358, 76)
        Me.FRM_Pipes.Text = "Pipes"
        Me.LBL_UpstreamPipe.Name = "LBL_UpstreamPipe"
        Me.LBL_UpstreamPipe.Location = New System.Drawing.Point(8, 20)
        Me.LBL_UpstreamPipe.Size = New System.Drawing.Size(165, 20)
        Me.LBL_UpstreamPipe.Text = "Upstream Pipe"
        Me.LBL_ConnectedPipe_Upstream.Name = "LBL_ConnectedPipe_Upstream"
        Me.LBL_ConnectedPipe_Upstream.Location = New System.Drawing.Point(179, 20)
        Me.LBL_ConnectedPipe_Upstream.Size = New System.Drawing.Size(165, 20)
        Me.LBL_ConnectedPipe_Upstream.Text = "Connected Pipe Upstream"
        Me.LBL_DownstreamPipe.Name = "LBL_DownstreamPipe"
        Me.LBL_DownstreamPipe.Location = New System.Drawing.Point(8, 46)
        Me.LBL_DownstreamPipe.Size = New System.Drawing.Size(165, 20)
        Me.LBL_DownstreamPipe.Text = "Downstream Pipe"
        Me.LBL_ConnectedPipe_Downstream.Name = "LBL_ConnectedPipe_Downstream"
        Me.LBL_ConnectedPipe_Downstream.Location = New System.Drawing.Point(179, 46)
        Me.LBL_ConnectedPipe_Downstream.Size = New System.Drawing.Size(165, 20)
        Me.LBL_ConnectedPipe_Downstream.Text = "Connected Pipe Downstream"
        Me.FRM_Elevation.Name = "FRM_Elevation"
        Me.FRM_Elevation.Location = New System.Drawing.Point(370, 62)
        Me.FRM_Elevation.Size = New System.Drawing.Size(449, 77)
        Me.FRM_Elevation.Text = "Elevation"
        Me.LBL_ElevationIn.Name = "LBL_ElevationIn"
        Me.LBL_ElevationIn.Location = New System.Drawing.Point(8, 20)
        Me.LBL_ElevationIn.Size = New System.Drawing.Size(165, 20)
        Me.LBL_ElevationIn.Text = "Elevation In"
        Me.TXT_Elevation.Name = "TXT_Elevation"
        Me.TXT_Elevation.Location = New System.Drawing.Point(179, 20)
        Me.TXT_Elevation.Size = New System.Drawing.Size(80, 20)
        Me.CMB_ElevationUnits.Name = "CMB_ElevationUnits"
        Me.CMB_ElevationUnits.Location = New System.Drawing.Point(265, 20)
        Me.CMB_ElevationUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_ElevationUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_ElevationOut.Name = "LBL_ElevationOut"
        Me.LBL_ElevationOut.Location = New System.Drawing.Point(8, 47)
        Me.LBL_ElevationOut.Size = New System.Drawing.Size(165, 20)
        Me.LBL_ElevationOut.Text = "Elevation Out"
        Me.TXT_ElevationOut.Name = "TXT_ElevationOut"
        Me.TXT_ElevationOut.Location = New System.Drawing.Point(179, 47)
        Me.TXT_ElevationOut.Size = New System.Drawing.Size(80, 20)
        Me.CHK_ElevationSame.Name = "CHK_ElevationSame"
        Me.CHK_ElevationSame.Location = New System.Drawing.Point(265, 47)
        Me.CHK_ElevationSame.Size = New System.Drawing.Size(170, 20)
        Me.CHK_ElevationSame.Text = "Elevation Same"
        Me.TAB_Specs.Name = "TAB_Specs"
        Me.TAB_Specs.Location = New System.Drawing.Point(6, 145)
        Me.TAB_Specs.Size = New System.Drawing.Size(833, 587)
        Me.TAB_WeirModel.Name = "TAB_WeirModel"
        Me.TAB_WeirModel.Text = "Weir Model"
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(802, 477)
        Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LBL_WeirType.Name = "LBL_WeirType"
        Me.LBL_WeirType.Location = New System.Drawing.Point(6, 6)
        Me.LBL_WeirType.Size = New System.Drawing.Size(165, 20)
        Me.LBL_WeirType.Text = "Weir Type"
        Me.CMB_WeirType.Name = "CMB_WeirType"
        Me.CMB_WeirType.Location = New System.Drawing.Point(177, 6)
        Me.CMB_WeirType.Size = New System.Drawing.Size(110, 21)
        Me.CMB_WeirType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_NumContractions.Name = "LBL_NumContractions"
        Me.LBL_NumContractions.Location = New System.Drawing.Point(293, 6)
        Me.LBL_NumContractions.Size = New System.Drawing.Size(165, 20)
        Me.LBL_NumContractions.Text = "Num Contractions"
        Me.CMB_NumContractions.Name = "CMB_NumContractions"
        Me.CMB_NumContractions.Location = New System.Drawing.Point(464, 6)
        Me.CMB_NumContractions.Size = New System.Drawing.Size(110, 21)
        Me.CMB_NumContractions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_NumContractEx.Name = "LBL_NumContractEx"
        Me.LBL_NumContractEx.Location = New System.Drawing.Point(580, 6)
        Me.LBL_NumContractEx.Size = New System.Drawing.Size(165, 20)
        Me.LBL_NumContractEx.Text = "Num Contract Ex"
        Me.LBL_NotchWidth.Name = "LBL_NotchWidth"
        Me.LBL_NotchWidth.Location = New System.Drawing.Point(6, 33)
        Me.LBL_NotchWidth.Size = New System.Drawing.Size(165, 20)
        Me.LBL_NotchWidth.Text = "Notch Width"
        Me.TXT_NotchWidth.Name = "TXT_NotchWidth"
        Me.TXT_NotchWidth.Location = New System.Drawing.Point(177, 33)
        Me.TXT_NotchWidth.Size = New System.Drawing.Size(80, 20)
        Me.CMB_NotchWidthUnits.Name = "CMB_NotchWidthUnits"
        Me.CMB_NotchWidthUnits.Location = New System.Drawing.Point(263, 33)
        Me.CMB_NotchWidthUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_NotchWidthUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_NotchElevation.Name = "LBL_NotchElevation"
        Me.LBL_NotchElevation.Location = New System.Drawing.Point(379, 33)
        Me.LBL_NotchElevation.Size = New System.Drawing.Size(165, 20)
        Me.LBL_NotchElevation.Text = "Notch Elevation"
        Me.TXT_NotchElevation.Name = "TXT_NotchElevation"
        Me.TXT_NotchElevation.Location = New System.Drawing.Point(550, 33)
        Me.TXT_NotchElevation.Size = New System.Drawing.Size(80, 20)
        Me.CMB_NotchElevation.Name = "CMB_NotchElevation"
        Me.CMB_NotchElevation.Location = New System.Drawing.Point(636, 33)
        Me.CMB_NotchElevation.Size = New System.Drawing.Size(110, 21)
        Me.CMB_NotchElevation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_ChannelWidth.Name = "LBL_ChannelWidth"
        Me.LBL_ChannelWidth.Location = New System.Drawing.Point(6, 60)
        Me.LBL_ChannelWidth.Size = New System.Drawing.Size(165, 20)
        Me.LBL_ChannelWidth.Text = "Channel Width"
        Me.TXT_ChannelWidth.Name = "TXT_ChannelWidth"
        Me.TXT_ChannelWidth.Location = New System.Drawing.Point(177, 60)
        Me.TXT_ChannelWidth.Size = New System.Drawing.Size(80, 20)
        Me.CMB_ChannelWidthUnits.Name = "CMB_ChannelWidthUnits"
        Me.CMB_ChannelWidthUnits.Location = New System.Drawing.Point(263, 60)
        Me.CMB_ChannelWidthUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_ChannelWidthUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_TankHeightExplanation.Name = "LBL_TankHeightExplanation"
        Me.LBL_TankHeightExplanation.Location = New System.Drawing.Point(379, 60)
        Me.LBL_TankHeightExplanation.Size = New System.Drawing.Size(165, 20)
        Me.LBL_TankHeightExplanation.Text = "Tank Height Explanation"
        Me.IMG_WeirSchematic.Name = "IMG_WeirSchematic"
        Me.IMG_WeirSchematic.Location = New System.Drawing.Point(550, 60)
        Me.IMG_WeirSchematic.Size = New System.Drawing.Size(64, 64)
        Me.IMG_WeirSchematic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.FRM_UpstreamDef.Name = "FRM_UpstreamDef"
        Me.FRM_UpstreamDef.Location = New System.Drawing.Point(6, 130)
        Me.FRM_UpstreamDef.Size = New System.Drawing.Size(389, 337)
        Me.FRM_UpstreamDef.Text = "Upstream Def"
        Me.LBL_UpstreamWeirHeight.Name = "LBL_UpstreamWeirHeight"
        Me.LBL_UpstreamWeirHeight.Location = New System.Drawing.Point(8, 20)
        Me.LBL_UpstreamWeirHeight.Size = New System.Drawing.Size(165, 20)
        Me.LBL_UpstreamWeirHeight.Text = "Upstream Weir Height"
        Me.TXT_UpstreamWeirHeight.Name = "TXT_UpstreamWeirHeight"
        Me.TXT_UpstreamWeirHeight.Location = New System.Drawing.Point(179, 20)
        Me.TXT_UpstreamWeirHeight.Size = New System.Drawing.Size(80, 20)
        Me.CMB_UpstreamWeirHeightUnits.Name = "CMB_UpstreamWeirHeightUnits"
        Me.CMB_UpstreamWeirHeightUnits.Location = New System.Drawing.Point(265, 20)
        Me.CMB_UpstreamWeirHeightUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_UpstreamWeirHeightUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_UpstreamBottomElevation.Name = "LBL_UpstreamBottomElevation"
        Me.LBL_UpstreamBottomElevation.Location = New System.Drawing.Point(8, 47)
        Me.LBL_UpstreamBottomElevation.Size = New System.Drawing.Size(165, 20)
        Me.LBL_UpstreamBottomElevation.Text = "Upstream Bottom Elevation"
        Me.TXT_UpstreamBottomElevation.Name = "TXT_UpstreamBottomElevation"
        Me.TXT_UpstreamBottomElevation.Location = New System.Drawing.Point(179, 47)
        Me.TXT_UpstreamBottomElevation.Size = New System.Drawing.Size(80, 20)
        Me.CMB_UpstreamBottomElevation.Name = "CMB_UpstreamBottomElevation"
        Me.CMB_UpstreamBottomElevation.Location = New System.Drawing.Point(265, 47)
        Me.CMB_UpstreamBottomElevation.Size = New System.Drawing.Size(110, 21)
        Me.CMB_UpstreamBottomElevation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_SurfacePressure.Name = "LBL_SurfacePressure"
        Me.LBL_SurfacePressure.Location = New System.Drawing.Point(8, 74)
        Me.LBL_SurfacePressure.Size = New System.Drawing.Size(165, 20)
        Me.LBL_SurfacePressure.Text = "Surface Pressure"
        Me.TXT_SurfacePressure.Name = "TXT_SurfacePressure"
        Me.TXT_SurfacePressure.Location = New System.Drawing.Point(179, 74)
        Me.TXT_SurfacePressure.Size = New System.Drawing.Size(80, 20)
        Me.CMB_SurfacePressureUnits.Name = "CMB_SurfacePressureUnits"
        Me.CMB_SurfacePressureUnits.Location = New System.Drawing.Point(265, 74)
        Me.CMB_SurfacePressureUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_SurfacePressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FRM_UpstreamArea.Name = "FRM_UpstreamArea"
        Me.FRM_UpstreamArea.Location = New System.Drawing.Point(8, 101)
        Me.FRM_UpstreamArea.Size = New System.Drawing.Size(364, 226)
        Me.FRM_UpstreamArea.Text = "Upstream Area"
        Me.OPT_UpstreamArea_Constant.Name = "OPT_UpstreamArea_Constant"
        Me.OPT_UpstreamArea_Constant.Location = New System.Drawing.Point(8, 20)
        Me.OPT_UpstreamArea_Constant.Size = New System.Drawing.Size(140, 20)
        Me.OPT_UpstreamArea_Constant.Text = "Constant"
        Me.TXT_UpstreamArea.Name = "TXT_UpstreamArea"
        Me.TXT_UpstreamArea.Location = New System.Drawing.Point(154, 20)
        Me.TXT_UpstreamArea.Size = New System.Drawing.Size(80, 20)
        Me.CMB_UpstreamAreaUnits.Name = "CMB_UpstreamAreaUnits"
        Me.CMB_UpstreamAreaUnits.Location = New System.Drawing.Point(240, 20)
        Me.CMB_UpstreamAreaUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_UpstreamAreaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OPT_UpstreamArea_Variable.Name = "OPT_UpstreamArea_Variable"
        Me.OPT_UpstreamArea_Variable.Location = New System.Drawing.Point(8, 47)
        Me.OPT_UpstreamArea_Variable.Size = New System.Drawing.Size(140, 20)
        Me.OPT_UpstreamArea_Variable.Text = "Variable"
        Me.BTN_EditUpstreamAreaGrid.Name = "BTN_EditUpstreamAreaGrid"
        Me.BTN_EditUpstreamAreaGrid.Location = New System.Drawing.Point(154, 47)
        Me.BTN_EditUpstreamAreaGrid.Size = New System.Drawing.Size(90, 23)
        Me.BTN_EditUpstreamAreaGrid.Text = "Edit Grid"
        Me.GRD_UpstreamArea.Name = "GRD_UpstreamArea"
        Me.GRD_UpstreamArea.Location = New System.Drawing.Point(8, 76)
        Me.GRD_UpstreamArea.Size = New System.Drawing.Size(330, 140)
        Me.FRM_DownstreamDef.Name = "FRM_DownstreamDef"
        Me.FRM_DownstreamDef.Location = New System.Drawing.Point(401, 130)
        Me.FRM_DownstreamDef.Size = New System.Drawing.Size(389, 309)
        Me.FRM_DownstreamDef.Text = "Downstream Def"
        Me.LBL_DownstreamBottomElevation.Name = "LBL_DownstreamBottomElevation"
        Me.LBL_DownstreamBottomElevation.Location = New System.Drawing.Point(8, 20)
        Me.LBL_DownstreamBottomElevation.Size = New System.Drawing.Size(165, 20)
        Me.LBL_DownstreamBottomElevation.Text = "Downstream Bottom Elevation"
        Me.TXT_DownstreamBottomElevation.Name = "TXT_DownstreamBottomElevation"
        Me.TXT_DownstreamBottomElevation.Location = New System.Drawing.Point(179, 20)
        Me.TXT_DownstreamBottomElevation.Size = New System.Drawing.Size(80, 20)
        Me.CMB_DownstreamBottomElevation.Name = "CMB_DownstreamBottomElevation"
        Me.CMB_DownstreamBottomElevation.Location = New System.Drawing.Point(265, 20)
        Me.CMB_DownstreamBottomElevation.Size = New System.Drawing.Size(110, 21)
        Me.CMB_DownstreamBottomElevation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FRM_DownstreamArea.Name = "FRM_DownstreamArea"
        Me.FRM_DownstreamArea.Location = New System.Drawing.Point(8, 47)
        Me.FRM_DownstreamArea.Size = New System.Drawing.Size(364, 252)
        Me.FRM_DownstreamArea.Text = "Downstream Area"
        Me.OPT_DownstreamArea_Infinite.Name = "OPT_DownstreamArea_Infinite"
        Me.OPT_DownstreamArea_Infinite.Location = New System.Drawing.Point(8, 20)
        Me.OPT_DownstreamArea_Infinite.Size = New System.Drawing.Size(140, 20)
        Me.OPT_DownstreamArea_Infinite.Text = "Infinite"
        Me.OPT_DownstreamArea_Constant.Name = "OPT_DownstreamArea_Constant"
        Me.OPT_DownstreamArea_Constant.Location = New System.Drawing.Point(8, 46)
        Me.OPT_DownstreamArea_Constant.Size = New System.Drawing.Size(140, 20)
        Me.OPT_DownstreamArea_Constant.Text = "Constant"
        Me.TXT_DownstreamArea.Name = "TXT_DownstreamArea"
        Me.TXT_DownstreamArea.Location = New System.Drawing.Point(154, 46)
        Me.TXT_DownstreamArea.Size = New System.Drawing.Size(80, 20)
        Me.CMB_DownstreamAreaUnits.Name = "CMB_DownstreamAreaUnits"
        Me.CMB_DownstreamAreaUnits.Location = New System.Drawing.Point(240, 46)
        Me.CMB_DownstreamAreaUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_DownstreamAreaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OPT_DownstreamArea_Variable.Name = "OPT_DownstreamArea_Variable"
        Me.OPT_DownstreamArea_Variable.Location = New System.Drawing.Point(8, 73)
        Me.OPT_DownstreamArea_Variable.Size = New System.Drawing.Size(140, 20)
        Me.OPT_DownstreamArea_Variable.Text = "Variable"
        Me.BTN_EditDownstreamAreaGrid.Name = "BTN_EditDownstreamAreaGrid"
        Me.BTN_EditDownstreamAreaGrid.Location = New System.Drawing.Point(154, 73)
        Me.BTN_EditDownstreamAreaGrid.Size = New System.Drawing.Size(90, 23)
        Me.BTN_EditDownstreamAreaGrid.Text = "Edit Grid"
        Me.GRD_DownstreamArea.Name = "GRD_DownstreamArea"
        Me.GRD_DownstreamArea.Location = New System.Drawing.Point(8, 102)
        Me.GRD_DownstreamArea.Size = New System.Drawing.Size(330, 140)
        Me.TAB_Transient.Name = "TAB_Transient"
        Me.TAB_Transient.Text = "Transient"
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(738, 537)
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_ApplyTransient.Name = "FRM_ApplyTransient"
        Me.FRM_ApplyTransient.Location = New System.Drawing.Point(6, 6)
        Me.FRM_ApplyTransient.Size = New System.Drawing.Size(162, 76)
        Me.FRM_ApplyTransient.Text = "Apply Transient"
        Me.OPT_ApplyTransient_None.Name = "OPT_ApplyTransient_None"
        Me.OPT_ApplyTransient_None.Location = New System.Drawing.Point(8, 20)
        Me.OPT_ApplyTransient_None.Size = New System.Drawing.Size(140, 20)
        Me.OPT_ApplyTransient_None.Text = "None"
        Me.OPT_ApplyTransient_Ignore.Name = "OPT_ApplyTransient_Ignore"
        Me.OPT_ApplyTransient_Ignore.Location = New System.Drawing.Point(8, 46)
        Me.OPT_ApplyTransient_Ignore.Size = New System.Drawing.Size(140, 20)
        Me.OPT_ApplyTransient_Ignore.Text = "Ignore"
        Me.FRM_TransientData.Name = "FRM_TransientData"
        Me.FRM_TransientData.Location = New System.Drawing.Point(174, 6)
        Me.FRM_TransientData.Size = New System.Drawing.Size(413, 291)
        Me.FRM_TransientData.Text = "Transient Data"
        Me.OPT_AbsoluteTransient_Absolute.Name = "OPT_AbsoluteTransient_Absolute"
        Me.OPT_AbsoluteTransient_Absolute.Location = New System.Drawing.Point(8, 20)
        Me.OPT_AbsoluteTransient_Absolute.Size = New System.Drawing.Size(140, 20)
        Me.OPT_AbsoluteTransient_Absolute.Text = "Absolute"
        Me.OPT_AbsoluteTransient_Relative.Name = "OPT_AbsoluteTransient_Relative"
        Me.OPT_AbsoluteTransient_Relative.Location = New System.Drawing.Point(154, 20)
        Me.OPT_AbsoluteTransient_Relative.Size = New System.Drawing.Size(140, 20)
        Me.OPT_AbsoluteTransient_Relative.Text = "Relative"
        Me.TAB_TransientData.Name = "TAB_TransientData"
        Me.TAB_TransientData.Location = New System.Drawing.Point(8, 46)
        Me.TAB_TransientData.Size = New System.Drawing.Size(391, 235)
        Me.TAB_TransientData_FirstTransient.Name = "TAB_TransientData_FirstTransient"
        Me.TAB_TransientData_FirstTransient.Text = "Transient Data First Transient"
        Me.FRM_TransientTab_FirstTransient.Name = "FRM_TransientTab_FirstTransient"
        Me.FRM_TransientTab_FirstTransient.Location = New System.Drawing.Point(6, 6)
        Me.FRM_TransientTab_FirstTransient.Size = New System.Drawing.Size(365, 185)
        Me.CHK_RepeatTransient_FirstTransient.Name = "CHK_RepeatTransient_FirstTransient"
        Me.CHK_RepeatTransient_FirstTransient.Location = New System.Drawing.Point(6, 6)
        Me.CHK_RepeatTransient_FirstTransient.Size = New System.Drawing.Size(170, 20)
        Me.CHK_RepeatTransient_FirstTransient.Text = "Repeat Transient"
        Me.BTN_EditTransGrid_FirstTransient.Name = "BTN_EditTransGrid_FirstTransient"
        Me.BTN_EditTransGrid_FirstTransient.Location = New System.Drawing.Point(182, 6)
        Me.BTN_EditTransGrid_FirstTransient.Size = New System.Drawing.Size(90, 23)
        Me.BTN_EditTransGrid_FirstTransient.Text = "Edit Trans Grid"
        Me.BTN_ShowGraph_FirstTransient.Name = "BTN_ShowGraph_FirstTransient"
        Me.BTN_ShowGraph_FirstTransient.Location = New System.Drawing.Point(278, 6)
        Me.BTN_ShowGraph_FirstTransient.Size = New System.Drawing.Size(75, 23)
        Me.BTN_ShowGraph_FirstTransient.Text = "Show Graph"
        Me.GRD_TransientData_FirstTransient.Name = "GRD_TransientData_FirstTransient"
        Me.GRD_TransientData_FirstTransient.Location = New System.Drawing.Point(6, 35)
        Me.GRD_TransientData_FirstTransient.Size = New System.Drawing.Size(330, 140)
        Me.TAB_TransientData_SecondTransient.Name = "TAB_TransientData_SecondTransient"
        Me.TAB_TransientData_SecondTransient.Text = "Transient Data Second Transient"
        Me.FRM_TransientTab_SecondTransient.Name = "FRM_TransientTab_SecondTransient"
        Me.FRM_TransientTab_SecondTransient.Location = New System.Drawing.Point(6, 6)
        Me.FRM_TransientTab_SecondTransient.Size = New System.Drawing.Size(365, 185)
        Me.CHK_RepeatTransient_SecondTransient.Name = "CHK_RepeatTransient_SecondTransient"
        Me.CHK_RepeatTransient_SecondTransient.Location = New System.Drawing.Point(6, 6)
        Me.CHK_RepeatTransient_SecondTransient.Size = New System.Drawing.Size(170, 20)
        Me.CHK_RepeatTransient_SecondTransient.Text = "Repeat Transient"
        Me.BTN_EditTransGrid_SecondTransient.Name = "BTN_EditTransGrid_SecondTransient"
        Me.BTN_EditTransGrid_SecondTransient.Location = New System.Drawing.Point(182, 6)
        Me.BTN_EditTransGrid_SecondTransient.Size = New System.Drawing.Size(90, 23)
        Me.BTN_EditTransGrid_SecondTransient.Text = "Edit Trans Grid"
        Me.BTN_ShowGraph_SecondTransient.Name = "BTN_ShowGraph_SecondTransient"
        Me.BTN_ShowGraph_SecondTransient.Location = New System.Drawing.Point(278, 6)
        Me.BTN_ShowGraph_SecondTransient.Size = New System.Drawing.Size(75, 23)
        Me.BTN_ShowGraph_SecondTransient.Text = "Show Graph"
        Me.GRD_TransientData_SecondTransient.Name = "GRD_TransientData_SecondTransient"
        Me.GRD_TransientData_SecondTransient.Location = New System.Drawing.Point(6, 35)
        Me.GRD_TransientData_SecondTransient.Size = New System.Drawing.Size(330, 140)
        Me.FRM_Event.Name = "FRM_Event"
        Me.FRM_Event.Location = New System.Drawing.Point(6, 303)
        Me.FRM_Event.Size = New System.Drawing.Size(720, 224)
        Me.FRM_Event.Text = "Event"
        Me.OPT_StartTransient_Time.Name = "OPT_StartTransient_Time"
        Me.OPT_StartTransient_Time.Location = New System.Drawing.Point(8, 20)
        Me.OPT_StartTransient_Time.Size = New System.Drawing.Size(140, 20)
        Me.OPT_StartTransient_Time.Text = "Time"
        Me.OPT_StartTransient_Single.Name = "OPT_StartTransient_Single"
        Me.OPT_StartTransient_Single.Location = New System.Drawing.Point(154, 20)
        Me.OPT_StartTransient_Single.Size = New System.Drawing.Size(140, 20)
        Me.OPT_StartTransient_Single.Text = "Single"
        Me.OPT_StartTransient_DualSequential.Name = "OPT_StartTransient_DualSequential"
        Me.OPT_StartTransient_DualSequential.Location = New System.Drawing.Point(300, 20)
        Me.OPT_StartTransient_DualSequential.Size = New System.Drawing.Size(140, 20)
        Me.OPT_StartTransient_DualSequential.Text = "Dual Sequential"
        Me.OPT_StartTransient_DualCyclic.Name = "OPT_StartTransient_DualCyclic"
        Me.OPT_StartTransient_DualCyclic.Location = New System.Drawing.Point(446, 20)
        Me.OPT_StartTransient_DualCyclic.Size = New System.Drawing.Size(140, 20)
        Me.OPT_StartTransient_DualCyclic.Text = "Dual Cyclic"
        Me.TAB_Event.Name = "TAB_Event"
        Me.TAB_Event.Location = New System.Drawing.Point(8, 46)
        Me.TAB_Event.Size = New System.Drawing.Size(698, 168)
        Me.TAB_Event_FirstEvent.Name = "TAB_Event_FirstEvent"
        Me.TAB_Event_FirstEvent.Text = "Event First Event"
        Me.FRM_EventTab_FirstEvent.Name = "FRM_EventTab_FirstEvent"
        Me.FRM_EventTab_FirstEvent.Location = New System.Drawing.Point(6, 6)
        Me.FRM_EventTab_FirstEvent.Size = New System.Drawing.Size(672, 118)
        Me.LBL_EventParameter_FirstEvent.Name = "LBL_EventParameter_FirstEvent"
        Me.LBL_EventParameter_FirstEvent.Location = New System.Drawing.Point(6, 6)
        Me.LBL_EventParameter_FirstEvent.Size = New System.Drawing.Size(165, 20)
        Me.LBL_EventParameter_FirstEvent.Text = "Event Parameter First Event"
        Me.CMB_EventParameter_FirstEvent.Name = "CMB_EventParameter_FirstEvent"
        Me.CMB_EventParameter_FirstEvent.Location = New System.Drawing.Point(177, 6)
        Me.CMB_EventParameter_FirstEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventParameter_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_EventValue_FirstEvent.Name = "LBL_EventValue_FirstEvent"
        Me.LBL_EventValue_FirstEvent.Location = New System.Drawing.Point(6, 33)
        Me.LBL_EventValue_FirstEvent.Size = New System.Drawing.Size(165, 20)
        Me.LBL_EventValue_FirstEvent.Text = "Event Value First Event"
        Me.CMB_EventOperator_FirstEvent.Name = "CMB_EventOperator_FirstEvent"
        Me.CMB_EventOperator_FirstEvent.Location = New System.Drawing.Point(177, 33)
        Me.CMB_EventOperator_FirstEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventOperator_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TXT_EventValue_FirstEvent.Name = "TXT_EventValue_FirstEvent"
        Me.TXT_EventValue_FirstEvent.Location = New System.Drawing.Point(293, 33)
        Me.TXT_EventValue_FirstEvent.Size = New System.Drawing.Size(80, 20)
        Me.CMB_EventValueUnits_FirstEvent.Name = "CMB_EventValueUnits_FirstEvent"
        Me.CMB_EventValueUnits_FirstEvent.Location = New System.Drawing.Point(379, 33)
        Me.CMB_EventValueUnits_FirstEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventValueUnits_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_Operator_FirstEvent.Name = "LBL_Operator_FirstEvent"
        Me.LBL_Operator_FirstEvent.Location = New System.Drawing.Point(495, 33)
        Me.LBL_Operator_FirstEvent.Size = New System.Drawing.Size(165, 20)
        Me.LBL_Operator_FirstEvent.Text = "Operator First Event"
        Me.LBL_EventFirstObject_FirstEvent.Name = "LBL_EventFirstObject_FirstEvent"
        Me.LBL_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(6, 60)
        Me.LBL_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(165, 20)
        Me.LBL_EventFirstObject_FirstEvent.Text = "Event First Object First Event"
        Me.CMB_EventFirstLocation_FirstEvent.Name = "CMB_EventFirstLocation_FirstEvent"
        Me.CMB_EventFirstLocation_FirstEvent.Location = New System.Drawing.Point(177, 60)
        Me.CMB_EventFirstLocation_FirstEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventFirstLocation_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstObject_FirstEvent.Name = "CMB_EventFirstObject_FirstEvent"
        Me.CMB_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(293, 60)
        Me.CMB_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventFirstObject_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_EventSecondObject_FirstEvent.Name = "LBL_EventSecondObject_FirstEvent"
        Me.LBL_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(6, 87)
        Me.LBL_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(165, 20)
        Me.LBL_EventSecondObject_FirstEvent.Text = "Event Second Object First Event"
        Me.CMB_EventSecondLocation_FirstEvent.Name = "CMB_EventSecondLocation_FirstEvent"
        Me.CMB_EventSecondLocation_FirstEvent.Location = New System.Drawing.Point(177, 87)
        Me.CMB_EventSecondLocation_FirstEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventSecondLocation_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondObject_FirstEvent.Name = "CMB_EventSecondObject_FirstEvent"
        Me.CMB_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(293, 87)
        Me.CMB_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventSecondObject_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TAB_Event_SecondEvent.Name = "TAB_Event_SecondEvent"
        Me.TAB_Event_SecondEvent.Text = "Event Second Event"
        Me.FRM_EventTab_SecondEvent.Name = "FRM_EventTab_SecondEvent"
        Me.FRM_EventTab_SecondEvent.Location = New System.Drawing.Point(6, 6)
        Me.FRM_EventTab_SecondEvent.Size = New System.Drawing.Size(672, 118)
        Me.LBL_EventParameter_SecondEvent.Name = "LBL_EventParameter_SecondEvent"
        Me.LBL_EventParameter_SecondEvent.Location = New System.Drawing.Point(6, 6)
        Me.LBL_EventParameter_SecondEvent.Size = New System.Drawing.Size(165, 20)
        Me.LBL_EventParameter_SecondEvent.Text = "Event Parameter Second Event"
        Me.CMB_EventParameter_SecondEvent.Name = "CMB_EventParameter_SecondEvent"
        Me.CMB_EventParameter_SecondEvent.Location = New System.Drawing.Point(177, 6)
        Me.CMB_EventParameter_SecondEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventParameter_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_EventValue_SecondEvent.Name = "LBL_EventValue_SecondEvent"
        Me.LBL_EventValue_SecondEvent.Location = New System.Drawing.Point(6, 33)
        Me.LBL_EventValue_SecondEvent.Size = New System.Drawing.Size(165, 20)
        Me.LBL_EventValue_SecondEvent.Text = "Event Value Second Event"
        Me.CMB_EventOperator_SecondEvent.Name = "CMB_EventOperator_SecondEvent"
        Me.CMB_EventOperator_SecondEvent.Location = New System.Drawing.Point(177, 33)
        Me.CMB_EventOperator_SecondEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventOperator_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TXT_EventValue_SecondEvent.Name = "TXT_EventValue_SecondEvent"
        Me.TXT_EventValue_SecondEvent.Location = New System.Drawing.Point(293, 33)
        Me.TXT_EventValue_SecondEvent.Size = New System.Drawing.Size(80, 20)
        Me.CMB_EventValueUnits_SecondEvent.Name = "CMB_EventValueUnits_SecondEvent"
        Me.CMB_EventValueUnits_SecondEvent.Location = New System.Drawing.Point(379, 33)
        Me.CMB_EventValueUnits_SecondEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventValueUnits_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_Operator_SecondEvent.Name = "LBL_Operator_SecondEvent"
        Me.LBL_Operator_SecondEvent.Location = New System.Drawing.Point(495, 33)
        Me.LBL_Operator_SecondEvent.Size = New System.Drawing.Size(165, 20)
        Me.LBL_Operator_SecondEvent.Text = "Operator Second Event"
        Me.LBL_EventFirstObject_SecondEvent.Name = "LBL_EventFirstObject_SecondEvent"
        Me.LBL_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(6, 60)
        Me.LBL_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(165, 20)
        Me.LBL_EventFirstObject_SecondEvent.Text = "Event First Object Second Event"
        Me.CMB_EventFirstLocation_SecondEvent.Name = "CMB_EventFirstLocation_SecondEvent"
        Me.CMB_EventFirstLocation_SecondEvent.Location = New System.Drawing.Point(177, 60)
        Me.CMB_EventFirstLocation_SecondEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventFirstLocation_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstObject_SecondEvent.Name = "CMB_EventFirstObject_SecondEvent"
        Me.CMB_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(293, 60)
        Me.CMB_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventFirstObject_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_EventSecondObject_SecondEvent.Name = "LBL_EventSecondObject_SecondEvent"
        Me.LBL_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(6, 87)
        Me.LBL_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(165, 20)
        Me.LBL_EventSecondObject_SecondEvent.Text = "Event Second Object Second Event"
        Me.CMB_EventSecondLocation_SecondEvent.Name = "CMB_EventSecondLocation_SecondEvent"
        Me.CMB_EventSecondLocation_SecondEvent.Location = New System.Drawing.Point(177, 87)
        Me.CMB_EventSecondLocation_SecondEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventSecondLocation_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondObject_SecondEvent.Name = "CMB_EventSecondObject_SecondEvent"
        Me.CMB_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(293, 87)
        Me.CMB_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(110, 21)
        Me.CMB_EventSecondObject_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TAB_Optional.Name = "TAB_Optional"
        Me.TAB_Optional.Text = "Optional"
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(807, 276)
        Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_SpecialCondition.Name = "FRM_SpecialCondition"
        Me.FRM_SpecialCondition.Location = New System.Drawing.Point(6, 6)
        Me.FRM_SpecialCondition.Size = New System.Drawing.Size(162, 76)
        Me.FRM_SpecialCondition.Text = "Special Condition"
        Me.OPT_SpecialCondition_None.Name = "OPT_SpecialCondition_None"
        Me.OPT_SpecialCondition_None.Location = New System.Drawing.Point(8, 20)
        Me.OPT_SpecialCondition_None.Size = New System.Drawing.Size(140, 20)
        Me.OPT_SpecialCondition_None.Text = "None"
        Me.OPT_SpecialCondition_IgnoreWeir.Name = "OPT_SpecialCondition_IgnoreWeir"
        Me.OPT_SpecialCondition_IgnoreWeir.Location = New System.Drawing.Point(8, 46)
        Me.OPT_SpecialCondition_IgnoreWeir.Size = New System.Drawing.Size(140, 20)
        Me.OPT_SpecialCondition_IgnoreWeir.Text = "Ignore Weir"
        Me.FRM_Display.Name = "FRM_Display"
        Me.FRM_Display.Location = New System.Drawing.Point(174, 6)
        Me.FRM_Display.Size = New System.Drawing.Size(192, 76)
        Me.FRM_Display.Text = "Display"
        Me.CHK_DisplayNumber.Name = "CHK_DisplayNumber"
        Me.CHK_DisplayNumber.Location = New System.Drawing.Point(8, 20)
        Me.CHK_DisplayNumber.Size = New System.Drawing.Size(170, 20)
        Me.CHK_DisplayNumber.Text = "Display Number"
        Me.CHK_DisplayName.Name = "CHK_DisplayName"
        Me.CHK_DisplayName.Location = New System.Drawing.Point(8, 46)
        Me.CHK_DisplayName.Size = New System.Drawing.Size(170, 20)
        Me.CHK_DisplayName.Text = "Display Name"
        Me.FRM_Icon.Name = "FRM_Icon"
        Me.FRM_Icon.Location = New System.Drawing.Point(372, 6)
        Me.FRM_Icon.Size = New System.Drawing.Size(303, 150)
        Me.FRM_Icon.Text = "Icon"
        Me.CHK_DefaultIconSize.Name = "CHK_DefaultIconSize"
        Me.CHK_DefaultIconSize.Location = New System.Drawing.Point(8, 20)
        Me.CHK_DefaultIconSize.Size = New System.Drawing.Size(170, 20)
        Me.CHK_DefaultIconSize.Text = "Default Icon Size"
        Me.IMG_Icon.Name = "IMG_Icon"
        Me.IMG_Icon.Location = New System.Drawing.Point(184, 20)
        Me.IMG_Icon.Size = New System.Drawing.Size(64, 64)
        Me.IMG_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LBL_IconSize.Name = "LBL_IconSize"
        Me.LBL_IconSize.Location = New System.Drawing.Point(8, 90)
        Me.LBL_IconSize.Size = New System.Drawing.Size(165, 20)
        Me.LBL_IconSize.Text = "Icon Size"
        Me.CMB_IconSize.Name = "CMB_IconSize"
        Me.CMB_IconSize.Location = New System.Drawing.Point(179, 90)
        Me.CMB_IconSize.Size = New System.Drawing.Size(110, 21)
        Me.CMB_IconSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BTN_ChangeIcon.Name = "BTN_ChangeIcon"
        Me.BTN_ChangeIcon.Location = New System.Drawing.Point(8, 117)
        Me.BTN_ChangeIcon.Size = New System.Drawing.Size(75, 23)
        Me.BTN_ChangeIcon.Text = "Change..."
        Me.FRM_InitialHead.Name = "FRM_InitialHead"
        Me.FRM_InitialHead.Location = New System.Drawing.Point(6, 162)
        Me.FRM_InitialHead.Size = New System.Drawing.Size(389, 104)
        Me.FRM_InitialHead.Text = "Initial Head"
        Me.OPT_InitialPressure_Pressure.Name = "OPT_InitialPressure_Pressure"
        Me.OPT_InitialPressure_Pressure.Location = New System.Drawing.Point(8, 20)
        Me.OPT_InitialPressure_Pressure.Size = New System.Drawing.Size(140, 20)
        Me.OPT_InitialPressure_Pressure.Text = "Pressure"
        Me.OPT_InitialPressure_Head.Name = "OPT_InitialPressure_Head"
        Me.OPT_InitialPressure_Head.Location = New System.Drawing.Point(154, 20)
        Me.OPT_InitialPressure_Head.Size = New System.Drawing.Size(140, 20)
        Me.OPT_InitialPressure_Head.Text = "Head"
        Me.TXT_InitialPressure.Name = "TXT_InitialPressure"
        Me.TXT_InitialPressure.Location = New System.Drawing.Point(8, 46)
        Me.TXT_InitialPressure.Size = New System.Drawing.Size(80, 20)
        Me.CMB_InitialPressureUnits.Name = "CMB_InitialPressureUnits"
        Me.CMB_InitialPressureUnits.Location = New System.Drawing.Point(94, 46)
        Me.CMB_InitialPressureUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_InitialPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LBL_InitialTemperature.Name = "LBL_InitialTemperature"
        Me.LBL_InitialTemperature.Location = New System.Drawing.Point(8, 73)
        Me.LBL_InitialTemperature.Size = New System.Drawing.Size(165, 20)
        Me.LBL_InitialTemperature.Text = "Initial Temperature"
        Me.TXT_InitialTemperature.Name = "TXT_InitialTemperature"
        Me.TXT_InitialTemperature.Location = New System.Drawing.Point(179, 73)
        Me.TXT_InitialTemperature.Size = New System.Drawing.Size(80, 20)
        Me.CMB_InitialTemperatureUnits.Name = "CMB_InitialTemperatureUnits"
        Me.CMB_InitialTemperatureUnits.Location = New System.Drawing.Point(265, 73)
        Me.CMB_InitialTemperatureUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_InitialTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CHK_ReferencePressure.Name = "CHK_ReferencePressure"
        Me.CHK_ReferencePressure.Location = New System.Drawing.Point(401, 162)
        Me.CHK_ReferencePressure.Size = New System.Drawing.Size(170, 20)
        Me.CHK_ReferencePressure.Text = "Reference Pressure"
        Me.FRM_ReferencePressure.Name = "FRM_ReferencePressure"
        Me.FRM_ReferencePressure.Location = New System.Drawing.Point(577, 162)
        Me.FRM_ReferencePressure.Size = New System.Drawing.Size(218, 51)
        Me.FRM_ReferencePressure.Text = "Reference Pressure"
        Me.TXT_ReferencePressure.Name = "TXT_ReferencePressure"
        Me.TXT_ReferencePressure.Location = New System.Drawing.Point(8, 20)
        Me.TXT_ReferencePressure.Size = New System.Drawing.Size(80, 20)
        Me.CMB_ReferencePressureUnits.Name = "CMB_ReferencePressureUnits"
        Me.CMB_ReferencePressureUnits.Location = New System.Drawing.Point(94, 20)
        Me.CMB_ReferencePressureUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_ReferencePressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TAB_Notes.Name = "TAB_Notes"
        Me.TAB_Notes.Text = "Notes"
        Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
        Me._FRM_TabFolder_4.Size = New System.Drawing.Size(578, 305)
        Me._FRM_TabFolder_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TXT_Notes.Name = "TXT_Notes"
        Me.TXT_Notes.Location = New System.Drawing.Point(6, 6)
        Me.TXT_Notes.Size = New System.Drawing.Size(560, 260)
        Me.TXT_Notes.Multiline = True
        Me.TXT_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.BTN_ClearText.Name = "BTN_ClearText"
        Me.BTN_ClearText.Location = New System.Drawing.Point(6, 272)
        Me.BTN_ClearText.Size = New System.Drawing.Size(75, 23)
        Me.BTN_ClearText.Text = "Clear Text"
        Me.TAB_Status.Name = "TAB_Status"
        Me.TAB_Status.Text = "Status"
        Me._FRM_TabFolder_5.Name = "_FRM_TabFolder_5"
        Me._FRM_TabFolder_5.Size = New System.Drawing.Size(578, 242)
        Me._FRM_TabFolder_5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LBL_Undefined.Name = "LBL_Undefined"
        Me.LBL_Undefined.Location = New System.Drawing.Point(6, 6)
        Me.LBL_Undefined.Size = New System.Drawing.Size(165, 20)
        Me.LBL_Undefined.Text = "Undefined"
        Me.LST_Undefined.Name = "LST_Undefined"
        Me.LST_Undefined.Location = New System.Drawing.Point(6, 32)
        Me.LST_Undefined.Size = New System.Drawing.Size(560, 200)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Location = New System.Drawing.Point(6, 738)
        Me.BTN_OK.Size = New System.Drawing.Size(75, 23)
        Me.BTN_OK.Text = "OK"
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Location = New System.Drawing.Point(87, 738)
        Me.BTN_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.Location = New System.Drawing.Point(168, 738)
        Me.BTN_Help.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Help.Text = "Help"
        Me.FRM_Pipes.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_UpstreamPipe, Me.LBL_ConnectedPipe_Upstream, Me.LBL_DownstreamPipe, Me.LBL_ConnectedPipe_Downstream})
        Me.FRM_Elevation.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_ElevationIn, Me.TXT_Elevation, Me.CMB_ElevationUnits, Me.LBL_ElevationOut, Me.TXT_ElevationOut, Me.CHK_ElevationSame})
        Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_WeirModel, Me.TAB_Transient, Me.TAB_Optional, Me.TAB_Notes, Me.TAB_Status})
        Me.TAB_WeirModel.Controls.AddRange(New System.Windows.Forms.Control() {Me._FRM_TabFolder_0})
        Me._FRM_TabFolder_0.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_WeirType, Me.CMB_WeirType, Me.LBL_NumContractions, Me.CMB_NumContractions, Me.LBL_NumContractEx, Me.LBL_NotchWidth, Me.TXT_NotchWidth, Me.CMB_NotchWidthUnits, Me.LBL_NotchElevation, Me.TXT_NotchElevation, Me.CMB_NotchElevation, Me.LBL_ChannelWidth, Me.TXT_ChannelWidth, Me.CMB_ChannelWidthUnits, Me.LBL_TankHeightExplanation, Me.IMG_WeirSchematic, Me.FRM_UpstreamDef, Me.FRM_DownstreamDef})
        Me.FRM_UpstreamDef.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_UpstreamWeirHeight, Me.TXT_UpstreamWeirHeight, Me.CMB_UpstreamWeirHeightUnits, Me.LBL_UpstreamBottomElevation, Me.TXT_UpstreamBottomElevation, Me.CMB_UpstreamBottomElevation, Me.LBL_SurfacePressure, Me.TXT_SurfacePressure, Me.CMB_SurfacePressureUnits, Me.FRM_UpstreamArea})
        Me.FRM_UpstreamArea.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_UpstreamArea_Constant, Me.TXT_UpstreamArea, Me.CMB_UpstreamAreaUnits, Me.OPT_UpstreamArea_Variable, Me.BTN_EditUpstreamAreaGrid, Me.GRD_UpstreamArea})
        Me.FRM_DownstreamDef.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_DownstreamBottomElevation, Me.TXT_DownstreamBottomElevation, Me.CMB_DownstreamBottomElevation, Me.FRM_DownstreamArea})
        Me.FRM_DownstreamArea.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_DownstreamArea_Infinite, Me.OPT_DownstreamArea_Constant, Me.TXT_DownstreamArea, Me.CMB_DownstreamAreaUnits, Me.OPT_DownstreamArea_Variable, Me.BTN_EditDownstreamAreaGrid, Me.GRD_DownstreamArea})
        Me.TAB_Transient.Controls.AddRange(New System.Windows.Forms.Control() {Me._FRM_TabFolder_2})
        Me._FRM_TabFolder_2.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_ApplyTransient, Me.FRM_TransientData, Me.FRM_Event})
        Me.FRM_ApplyTransient.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_ApplyTransient_None, Me.OPT_ApplyTransient_Ignore})
        Me.FRM_TransientData.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_AbsoluteTransient_Absolute, Me.OPT_AbsoluteTransient_Relative, Me.TAB_TransientData})
        Me.TAB_TransientData.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_TransientData_FirstTransient, Me.TAB_TransientData_SecondTransient})
        Me.TAB_TransientData_FirstTransient.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_TransientTab_FirstTransient})
        Me.FRM_TransientTab_FirstTransient.Controls.AddRange(New System.Windows.Forms.Control() {Me.CHK_RepeatTransient_FirstTransient, Me.BTN_EditTransGrid_FirstTransient, Me.BTN_ShowGraph_FirstTransient, Me.GRD_TransientData_FirstTransient})
        Me.TAB_TransientData_SecondTransient.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_TransientTab_SecondTransient})
        Me.FRM_TransientTab_SecondTransient.Controls.AddRange(New System.Windows.Forms.Control() {Me.CHK_RepeatTransient_SecondTransient, Me.BTN_EditTransGrid_SecondTransient, Me.BTN_ShowGraph_SecondTransient, Me.GRD_TransientData_SecondTransient})
        Me.FRM_Event.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_StartTransient_Time, Me.OPT_StartTransient_Single, Me.OPT_StartTransient_DualSequential, Me.OPT_StartTransient_DualCyclic, Me.TAB_Event})
        Me.TAB_Event.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Event_FirstEvent, Me.TAB_Event_SecondEvent})
        Me.TAB_Event_FirstEvent.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_EventTab_FirstEvent})
        Me.FRM_EventTab_FirstEvent.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_EventParameter_FirstEvent, Me.CMB_EventParameter_FirstEvent, Me.LBL_EventValue_FirstEvent, Me.CMB_EventOperator_FirstEvent, Me.TXT_EventValue_FirstEvent, Me.CMB_EventValueUnits_FirstEvent, Me.LBL_Operator_FirstEvent, Me.LBL_EventFirstObject_FirstEvent, Me.CMB_EventFirstLocation_FirstEvent, Me.CMB_EventFirstObject_FirstEvent, Me.LBL_EventSecondObject_FirstEvent, Me.CMB_EventSecondLocation_FirstEvent, Me.CMB_EventSecondObject_FirstEvent})
        Me.TAB_Event_SecondEvent.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_EventTab_SecondEvent})
        Me.FRM_EventTab_SecondEvent.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_EventParameter_SecondEvent, Me.CMB_EventParameter_SecondEvent, Me.LBL_EventValue_SecondEvent, Me.CMB_EventOperator_SecondEvent, Me.TXT_EventValue_SecondEvent, Me.CMB_EventValueUnits_SecondEvent, Me.LBL_Operator_SecondEvent, Me.LBL_EventFirstObject_SecondEvent, Me.CMB_EventFirstLocation_SecondEvent, Me.CMB_EventFirstObject_SecondEvent, Me.LBL_EventSecondObject_SecondEvent, Me.CMB_EventSecondLocation_SecondEvent, Me.CMB_EventSecondObject_SecondEvent})
        Me.TAB_Optional.Controls.AddRange(New System.Windows.Forms.Control() {Me._FRM_TabFolder_3})
        Me._FRM_TabFolder_3.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_SpecialCondition, Me.FRM_Display, Me.FRM_Icon, Me.FRM_InitialHead, Me.CHK_ReferencePressure, Me.FRM_ReferencePressure})
        Me.FRM_SpecialCondition.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_SpecialCondition_None, Me.OPT_SpecialCondition_IgnoreWeir})
        Me.FRM_Display.Controls.AddRange(New System.Windows.Forms.Control() {Me.CHK_DisplayNumber, Me.CHK_DisplayName})
        Me.FRM_Icon.Controls.AddRange(New System.Windows.Forms.Control() {Me.CHK_DefaultIconSize, Me.IMG_Icon, Me.LBL_IconSize, Me.CMB_IconSize, Me.BTN_ChangeIcon})
        Me.FRM_InitialHead.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_InitialPressure_Pressure, Me.OPT_InitialPressure_Head, Me.TXT_InitialPressure, Me.CMB_InitialPressureUnits, Me.LBL_InitialTemperature, Me.TXT_InitialTemperature, Me.CMB_InitialTemperatureUnits})
        Me.FRM_ReferencePressure.Controls.AddRange(New System.Windows.Forms.Control() {Me.TXT_ReferencePressure, Me.CMB_ReferencePressureUnits})
        Me.TAB_Notes.Controls.AddRange(New System.Windows.Forms.Control() {Me._FRM_TabFolder_4})
        Me._FRM_TabFolder_4.Controls.AddRange(New System.Windows.Forms.Control() {Me.TXT_Notes, Me.BTN_ClearText})
        Me.TAB_Status.Controls.AddRange(New System.Windows.Forms.Control() {Me._FRM_TabFolder_5})
        Me._FRM_TabFolder_5.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_Undefined, Me.LST_Undefined})
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_JctNumber, Me.TXT_JctNumber, Me.LBL_Name, Me.CMB_Name, Me.LBL_CustomList, Me.CMB_CustomList, Me.LBL_SameAs, Me.CMB_SameAs, Me.BTN_Jump, Me.LBL_ReadOnly, Me.FRM_Pipes, Me.FRM_Elevation, Me.TAB_Specs, Me.BTN_OK, Me.BTN_Cancel, Me.BTN_Help})
        Me.AcceptButton = Me.BTN_OK
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(851, 771)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WeirForm"
        Me.Text = "Weir Junction"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me._FRM_TabFolder_5.ResumeLayout(False)
        Me.TAB_Status.ResumeLayout(False)
        Me._FRM_TabFolder_4.ResumeLayout(False)
        Me.TAB_Notes.ResumeLayout(False)
        Me.FRM_ReferencePressure.ResumeLayout(False)
        Me.FRM_InitialHead.ResumeLayout(False)
        Me.FRM_Icon.ResumeLayout(False)
        Me.FRM_Display.ResumeLayout(False)
        Me.FRM_SpecialCondition.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me.TAB_Optional.ResumeLayout(False)
        Me.FRM_EventTab_SecondEvent.ResumeLayout(False)
        Me.TAB_Event_SecondEvent.ResumeLayout(False)
        Me.FRM_EventTab_FirstEvent.ResumeLayout(False)
        Me.TAB_Event_FirstEvent.ResumeLayout(False)
        Me.FRM_Event.ResumeLayout(False)
        Me.FRM_TransientTab_SecondTransient.ResumeLayout(False)
        Me.TAB_TransientData_SecondTransient.ResumeLayout(False)
        Me.FRM_TransientTab_FirstTransient.ResumeLayout(False)
        Me.TAB_TransientData_FirstTransient.ResumeLayout(False)
        Me.FRM_TransientData.ResumeLayout(False)
        Me.FRM_ApplyTransient.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.TAB_Transient.ResumeLayout(False)
        Me.FRM_DownstreamArea.ResumeLayout(False)
        Me.FRM_DownstreamDef.ResumeLayout(False)
        Me.FRM_UpstreamArea.ResumeLayout(False)
        Me.FRM_UpstreamDef.ResumeLayout(False)
        Me._FRM_TabFolder_0.ResumeLayout(False)
        Me.TAB_WeirModel.ResumeLayout(False)
        Me.FRM_Elevation.ResumeLayout(False)
        Me.FRM_Pipes.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
