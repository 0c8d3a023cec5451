Partial Class JetPumpForm
	Inherits System.Windows.Forms.Form

    Public WithEvents TXT_MaxFlow As System.Windows.Forms.TextBox
    Public WithEvents TXT_PMaxFlow As System.Windows.Forms.TextBox
    Public WithEvents OPT_SupplyFlowType_Volumetric As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SupplyFlowType_Mass As System.Windows.Forms.RadioButton
    Public WithEvents TXT_SupplyFlow As System.Windows.Forms.TextBox
    Public WithEvents CMB_SupplyFlowUnits As AFTComboBox
    Public WithEvents FRM_SupplyFLow As System.Windows.Forms.GroupBox
    Public WithEvents OPT_SupplyPressureType_Head As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SupplyPressureType_Pressure As System.Windows.Forms.RadioButton
    Public WithEvents TXT_SupplyPressure As System.Windows.Forms.TextBox
    Public WithEvents CMB_SupplyPressureUnits As AFTComboBox
    Public WithEvents FRM_SupplyPressure As System.Windows.Forms.GroupBox
    Public WithEvents TXT_PZeroFlow As System.Windows.Forms.TextBox
    Public WithEvents IMG_JetPump As System.Windows.Forms.PictureBox
    Public WithEvents IMG_Flow As System.Windows.Forms.PictureBox
    Public WithEvents IMG_Pressure As System.Windows.Forms.PictureBox
    Public WithEvents LBL_MaxFlow As System.Windows.Forms.Label
    Public WithEvents LBL_PMaxFlow As System.Windows.Forms.Label
    Public WithEvents LBL_PZeroFlow As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents TAB_JetPumpModel As RENVEVIATabPage
    Public WithEvents OPT_SpecialCondition_None As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SpecialCondition_Closed As System.Windows.Forms.RadioButton
    Public WithEvents FRM_SpecialCondition As System.Windows.Forms.GroupBox
    Public WithEvents CHK_DisplayName As System.Windows.Forms.CheckBox
    Public WithEvents CHK_DisplayNumber As System.Windows.Forms.CheckBox
    Public WithEvents FRM_Display As System.Windows.Forms.GroupBox
    Public WithEvents TXT_InitialPressure As System.Windows.Forms.TextBox
    Public WithEvents CMB_InitialPressureUnits As AFTComboBox
    Public WithEvents OPT_InitialPressure_Pressure As System.Windows.Forms.RadioButton
    Public WithEvents OPT_InitialPressure_Head As System.Windows.Forms.RadioButton
    Public WithEvents CMB_InitialTemperatureUnits As AFTComboBox
    Public WithEvents TXT_InitialTemperature As System.Windows.Forms.TextBox
    Public WithEvents LBL_InitialTemperature As System.Windows.Forms.Label
    Public WithEvents FRM_InitialPressure As System.Windows.Forms.GroupBox
    Public WithEvents TXT_DesignFactorJct As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents FRM_Design As System.Windows.Forms.GroupBox
    Public WithEvents CHK_DefaultIconSize As System.Windows.Forms.CheckBox
    Public WithEvents CMB_IconSize As AFTComboBox
    Public WithEvents BTN_ChangeIcon As System.Windows.Forms.Button
    Public WithEvents LBL_IconSize As System.Windows.Forms.Label
    Public WithEvents IMG_Icon As System.Windows.Forms.PictureBox
    Public WithEvents FRM_Icon As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents TAB_Optional As RENVEVIATabPage
    Public WithEvents LST_CostsInfo As AFTListBox
    Public WithEvents BTN_SetJctCost As System.Windows.Forms.Button
    Public WithEvents OPT_IncludeCost_All As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_CostReportOnly As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_DoNotInclude As System.Windows.Forms.RadioButton
    Public WithEvents FRM_Sizing As System.Windows.Forms.GroupBox
    Public WithEvents LBL_CostDBDesc As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents TAB_Sizing As RENVEVIATabPage
    Public WithEvents BTN_ClearText As System.Windows.Forms.Button
    Public WithEvents TXT_Notes As System.Windows.Forms.TextBox
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents TAB_Notes As RENVEVIATabPage
    Public WithEvents LST_Undefined As AFTListBox
    Public WithEvents LBL_Undefined As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
    Public WithEvents TAB_Status As RENVEVIATabPage
    Public WithEvents TAB_Specs As RENVEVIATab
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Public WithEvents LBL_JctNumber As System.Windows.Forms.Label
    Public WithEvents LBL_SameAs As System.Windows.Forms.Label
    Public WithEvents LBL_Name As System.Windows.Forms.Label
    Public WithEvents LBL_CustomList As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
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
        Me.TAB_JetPumpModel = New RENVEVIATabPage()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.FRM_SupplyFLow = New System.Windows.Forms.GroupBox()
        Me.OPT_SupplyFlowType_Volumetric = New System.Windows.Forms.RadioButton()
        Me.OPT_SupplyFlowType_Mass = New System.Windows.Forms.RadioButton()
        Me.TXT_SupplyFlow = New System.Windows.Forms.TextBox()
        Me.CMB_SupplyFlowUnits = New AFTComboBox()
        Me.IMG_Flow = New System.Windows.Forms.PictureBox()
        Me.FRM_SupplyPressure = New System.Windows.Forms.GroupBox()
        Me.OPT_SupplyPressureType_Pressure = New System.Windows.Forms.RadioButton()
        Me.OPT_SupplyPressureType_Head = New System.Windows.Forms.RadioButton()
        Me.TXT_SupplyPressure = New System.Windows.Forms.TextBox()
        Me.CMB_SupplyPressureUnits = New AFTComboBox()
        Me.IMG_Pressure = New System.Windows.Forms.PictureBox()
        Me.FRM_Temp = New System.Windows.Forms.GroupBox()
        Me.TXT_SupplyTemp = New System.Windows.Forms.TextBox()
        Me.CMB_SupplyTempUnits = New AFTComboBox()
        Me.IMG_JetPump = New System.Windows.Forms.PictureBox()
        Me.LBL_MaxFlow = New System.Windows.Forms.Label()
        Me.TXT_MaxFlow = New System.Windows.Forms.TextBox()
        Me.LBL_PMaxFlow = New System.Windows.Forms.Label()
        Me.TXT_PMaxFlow = New System.Windows.Forms.TextBox()
        Me.LBL_PZeroFlow = New System.Windows.Forms.Label()
        Me.TXT_PZeroFlow = New System.Windows.Forms.TextBox()
        Me.TAB_Optional = New RENVEVIATabPage()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.FRM_SpecialCondition = New System.Windows.Forms.GroupBox()
        Me.OPT_SpecialCondition_None = New System.Windows.Forms.RadioButton()
        Me.OPT_SpecialCondition_Closed = New System.Windows.Forms.RadioButton()
        Me.FRM_Display = New System.Windows.Forms.GroupBox()
        Me.CHK_DisplayNumber = New System.Windows.Forms.CheckBox()
        Me.CHK_DisplayName = New System.Windows.Forms.CheckBox()
        Me.FRM_Design = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TXT_DesignFactorJct = New System.Windows.Forms.TextBox()
        Me.FRM_InitialPressure = New System.Windows.Forms.GroupBox()
        Me.OPT_InitialPressure_Pressure = New System.Windows.Forms.RadioButton()
        Me.OPT_InitialPressure_Head = New System.Windows.Forms.RadioButton()
        Me.TXT_InitialPressure = New System.Windows.Forms.TextBox()
        Me.CMB_InitialPressureUnits = New AFTComboBox()
        Me.LBL_InitialTemperature = New System.Windows.Forms.Label()
        Me.TXT_InitialTemperature = New System.Windows.Forms.TextBox()
        Me.CMB_InitialTemperatureUnits = New AFTComboBox()
        Me.FRM_Icon = New System.Windows.Forms.GroupBox()
        Me.CHK_DefaultIconSize = New System.Windows.Forms.CheckBox()
        Me.IMG_Icon = New System.Windows.Forms.PictureBox()
        Me.LBL_IconSize = New System.Windows.Forms.Label()
        Me.CMB_IconSize = New AFTComboBox()
        Me.BTN_ChangeIcon = New System.Windows.Forms.Button()
        Me.TAB_DesignAlerts = New RENVEVIATabPage()
        Me._FRM_DesignAlerts = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LST_DesignAlerts = New RENVEVIACheckedListBox()
        Me.BTN_DAAll = New System.Windows.Forms.Button()
        Me.BTN_DANone = New System.Windows.Forms.Button()
        Me.BTN_DAInvert = New System.Windows.Forms.Button()
        Me.BTN_DAManager = New System.Windows.Forms.Button()
        Me.TAB_Sizing = New RENVEVIATabPage()
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
        Me.FRM_Sizing = New System.Windows.Forms.GroupBox()
        Me.OPT_IncludeCost_All = New System.Windows.Forms.RadioButton()
        Me.OPT_IncludeCost_CostReportOnly = New System.Windows.Forms.RadioButton()
        Me.OPT_IncludeCost_DoNotInclude = New System.Windows.Forms.RadioButton()
        Me.BTN_SetJctCost = New System.Windows.Forms.Button()
        Me.LBL_CostDBDesc = New System.Windows.Forms.Label()
        Me.LST_CostsInfo = New AFTListBox()
        Me.TAB_Notes = New RENVEVIATabPage()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.TXT_Notes = New System.Windows.Forms.TextBox()
        Me.BTN_ClearText = New System.Windows.Forms.Button()
        Me.TAB_Status = New RENVEVIATabPage()
        Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel()
        Me.LBL_Undefined = New System.Windows.Forms.Label()
        Me.LST_Undefined = New AFTListBox()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.FRM_Pipes.SuspendLayout()
        Me.FRM_Elevation.SuspendLayout()
        Me.TAB_JetPumpModel.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        Me.FRM_SupplyFLow.SuspendLayout()
        Me.FRM_SupplyPressure.SuspendLayout()
        Me.FRM_Temp.SuspendLayout()
        Me.TAB_Optional.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRM_SpecialCondition.SuspendLayout()
        Me.FRM_Display.SuspendLayout()
        Me.FRM_Design.SuspendLayout()
        Me.FRM_InitialPressure.SuspendLayout()
        Me.FRM_Icon.SuspendLayout()
        Me.TAB_DesignAlerts.SuspendLayout()
        Me._FRM_DesignAlerts.SuspendLayout()
        Me.TAB_Sizing.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.FRM_Sizing.SuspendLayout()
        Me.TAB_Notes.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.TAB_Status.SuspendLayout()
        Me._FRM_TabFolder_4.SuspendLayout()
        Me.SuspendLayout()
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
        Me.TAB_Specs.Size = New System.Drawing.Size(742, 400)
        Me.TAB_JetPumpModel.Name = "TAB_JetPumpModel"
        Me.TAB_JetPumpModel.Text = "Jet Pump Model"
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(640, 284)
        Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_SupplyFLow.Name = "FRM_SupplyFLow"
        Me.FRM_SupplyFLow.Location = New System.Drawing.Point(6, 6)
        Me.FRM_SupplyFLow.Size = New System.Drawing.Size(308, 120)
        Me.FRM_SupplyFLow.Text = "Supply FLow"
        Me.OPT_SupplyFlowType_Volumetric.Name = "OPT_SupplyFlowType_Volumetric"
        Me.OPT_SupplyFlowType_Volumetric.Location = New System.Drawing.Point(8, 20)
        Me.OPT_SupplyFlowType_Volumetric.Size = New System.Drawing.Size(140, 20)
        Me.OPT_SupplyFlowType_Volumetric.Text = "Volumetric"
        Me.OPT_SupplyFlowType_Mass.Name = "OPT_SupplyFlowType_Mass"
        Me.OPT_SupplyFlowType_Mass.Location = New System.Drawing.Point(154, 20)
        Me.OPT_SupplyFlowType_Mass.Size = New System.Drawing.Size(140, 20)
        Me.OPT_SupplyFlowType_Mass.Text = "Mass"
        Me.TXT_SupplyFlow.Name = "TXT_SupplyFlow"
        Me.TXT_SupplyFlow.Location = New System.Drawing.Point(8, 46)
        Me.TXT_SupplyFlow.Size = New System.Drawing.Size(80, 20)
        Me.CMB_SupplyFlowUnits.Name = "CMB_SupplyFlowUnits"
        Me.CMB_SupplyFlowUnits.Location = New System.Drawing.Point(94, 46)
        Me.CMB_SupplyFlowUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_SupplyFlowUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IMG_Flow.Name = "IMG_Flow"
        Me.IMG_Flow.Location = New System.Drawing.Point(210, 46)
        Me.IMG_Flow.Size = New System.Drawing.Size(64, 64)
        Me.IMG_Flow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.FRM_SupplyPressure.Name = "FRM_SupplyPressure"
        Me.FRM_SupplyPressure.Location = New System.Drawing.Point(320, 6)
        Me.FRM_SupplyPressure.Size = New System.Drawing.Size(308, 120)
        Me.FRM_SupplyPressure.Text = "Supply Pressure"
        Me.OPT_SupplyPressureType_Pressure.Name = "OPT_SupplyPressureType_Pressure"
        Me.OPT_SupplyPressureType_Pressure.Location = New System.Drawing.Point(8, 20)
        Me.OPT_SupplyPressureType_Pressure.Size = New System.Drawing.Size(140, 20)
        Me.OPT_SupplyPressureType_Pressure.Text = "Pressure"
        Me.OPT_SupplyPressureType_Head.Name = "OPT_SupplyPressureType_Head"
        Me.OPT_SupplyPressureType_Head.Location = New System.Drawing.Point(154, 20)
        Me.OPT_SupplyPressureType_Head.Size = New System.Drawing.Size(140, 20)
        Me.OPT_SupplyPressureType_Head.Text = "Head"
        Me.TXT_SupplyPressure.Name = "TXT_SupplyPressure"
        Me.TXT_SupplyPressure.Location = New System.Drawing.Point(8, 46)
        Me.TXT_SupplyPressure.Size = New System.Drawing.Size(80, 20)
        Me.CMB_SupplyPressureUnits.Name = "CMB_SupplyPressureUnits"
        Me.CMB_SupplyPressureUnits.Location = New System.Drawing.Point(94, 46)
        Me.CMB_SupplyPressureUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_SupplyPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IMG_Pressure.Name = "IMG_Pressure"
        Me.IMG_Pressure.Location = New System.Drawing.Point(210, 46)
        Me.IMG_Pressure.Size = New System.Drawing.Size(64, 64)
        Me.IMG_Pressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.FRM_Temp.Name = "FRM_Temp"
        Me.FRM_Temp.Location = New System.Drawing.Point(6, 132)
        Me.FRM_Temp.Size = New System.Drawing.Size(218, 51)
        Me.FRM_Temp.Text = "Temp"
        Me.TXT_SupplyTemp.Name = "TXT_SupplyTemp"
        Me.TXT_SupplyTemp.Location = New System.Drawing.Point(8, 20)
        Me.TXT_SupplyTemp.Size = New System.Drawing.Size(80, 20)
        Me.CMB_SupplyTempUnits.Name = "CMB_SupplyTempUnits"
        Me.CMB_SupplyTempUnits.Location = New System.Drawing.Point(94, 20)
        Me.CMB_SupplyTempUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_SupplyTempUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IMG_JetPump.Name = "IMG_JetPump"
        Me.IMG_JetPump.Location = New System.Drawing.Point(230, 132)
        Me.IMG_JetPump.Size = New System.Drawing.Size(64, 64)
        Me.IMG_JetPump.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LBL_MaxFlow.Name = "LBL_MaxFlow"
        Me.LBL_MaxFlow.Location = New System.Drawing.Point(6, 202)
        Me.LBL_MaxFlow.Size = New System.Drawing.Size(165, 20)
        Me.LBL_MaxFlow.Text = "Max Flow"
        Me.TXT_MaxFlow.Name = "TXT_MaxFlow"
        Me.TXT_MaxFlow.Location = New System.Drawing.Point(177, 202)
        Me.TXT_MaxFlow.Size = New System.Drawing.Size(80, 20)
        Me.LBL_PMaxFlow.Name = "LBL_PMaxFlow"
        Me.LBL_PMaxFlow.Location = New System.Drawing.Point(6, 228)
        Me.LBL_PMaxFlow.Size = New System.Drawing.Size(165, 20)
        Me.LBL_PMaxFlow.Text = "PMax Flow"
        Me.TXT_PMaxFlow.Name = "TXT_PMaxFlow"
        Me.TXT_PMaxFlow.Location = New System.Drawing.Point(177, 228)
        Me.TXT_PMaxFlow.Size = New System.Drawing.Size(80, 20)
        Me.LBL_PZeroFlow.Name = "LBL_PZeroFlow"
        Me.LBL_PZeroFlow.Location = New System.Drawing.Point(6, 254)
        Me.LBL_PZeroFlow.Size = New System.Drawing.Size(165, 20)
        Me.LBL_PZeroFlow.Text = "PZero Flow"
        Me.TXT_PZeroFlow.Name = "TXT_PZeroFlow"
        Me.TXT_PZeroFlow.Location = New System.Drawing.Point(177, 254)
        Me.TXT_PZeroFlow.Size = New System.Drawing.Size(80, 20)
        Me.TAB_Optional.Name = "TAB_Optional"
        Me.TAB_Optional.Text = "Optional"
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(716, 248)
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_SpecialCondition.Name = "FRM_SpecialCondition"
        Me.FRM_SpecialCondition.Location = New System.Drawing.Point(6, 6)
        Me.FRM_SpecialCondition.Size = New System.Drawing.Size(162, 76)
        Me.FRM_SpecialCondition.Text = "Special Condition"
        Me.OPT_SpecialCondition_None.Name = "OPT_SpecialCondition_None"
        Me.OPT_SpecialCondition_None.Location = New System.Drawing.Point(8, 20)
        Me.OPT_SpecialCondition_None.Size = New System.Drawing.Size(140, 20)
        Me.OPT_SpecialCondition_None.Text = "None"
        Me.OPT_SpecialCondition_Closed.Name = "OPT_SpecialCondition_Closed"
        Me.OPT_SpecialCondition_Closed.Location = New System.Drawing.Point(8, 46)
        Me.OPT_SpecialCondition_Closed.Size = New System.Drawing.Size(140, 20)
        Me.OPT_SpecialCondition_Closed.Text = "Closed"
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
        Me.FRM_Design.Name = "FRM_Design"
        Me.FRM_Design.Location = New System.Drawing.Point(372, 6)
        Me.FRM_Design.Size = New System.Drawing.Size(273, 50)
        Me.FRM_Design.Text = "Design"
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(8, 20)
        Me.Label12.Size = New System.Drawing.Size(165, 20)
        Me.Label12.Text = "Design Factor"
        Me.TXT_DesignFactorJct.Name = "TXT_DesignFactorJct"
        Me.TXT_DesignFactorJct.Location = New System.Drawing.Point(179, 20)
        Me.TXT_DesignFactorJct.Size = New System.Drawing.Size(80, 20)
        Me.FRM_InitialPressure.Name = "FRM_InitialPressure"
        Me.FRM_InitialPressure.Location = New System.Drawing.Point(6, 88)
        Me.FRM_InitialPressure.Size = New System.Drawing.Size(389, 104)
        Me.FRM_InitialPressure.Text = "Initial Pressure"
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
        Me.FRM_Icon.Name = "FRM_Icon"
        Me.FRM_Icon.Location = New System.Drawing.Point(401, 88)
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
        Me.TAB_DesignAlerts.Name = "TAB_DesignAlerts"
        Me.TAB_DesignAlerts.Text = "Design Alerts"
        Me._FRM_DesignAlerts.Name = "_FRM_DesignAlerts"
        Me._FRM_DesignAlerts.Size = New System.Drawing.Size(438, 291)
        Me._FRM_DesignAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(6, 6)
        Me.Label3.Size = New System.Drawing.Size(165, 20)
        Me.Label3.Text = "Design Alerts"
        Me.LST_DesignAlerts.Name = "LST_DesignAlerts"
        Me.LST_DesignAlerts.Location = New System.Drawing.Point(6, 32)
        Me.LST_DesignAlerts.Size = New System.Drawing.Size(420, 220)
        Me.BTN_DAAll.Name = "BTN_DAAll"
        Me.BTN_DAAll.Location = New System.Drawing.Point(6, 258)
        Me.BTN_DAAll.Size = New System.Drawing.Size(75, 23)
        Me.BTN_DAAll.Text = "All"
        Me.BTN_DANone.Name = "BTN_DANone"
        Me.BTN_DANone.Location = New System.Drawing.Point(87, 258)
        Me.BTN_DANone.Size = New System.Drawing.Size(75, 23)
        Me.BTN_DANone.Text = "None"
        Me.BTN_DAInvert.Name = "BTN_DAInvert"
        Me.BTN_DAInvert.Location = New System.Drawing.Point(168, 258)
        Me.BTN_DAInvert.Size = New System.Drawing.Size(75, 23)
        Me.BTN_DAInvert.Text = "Invert"
        Me.BTN_DAManager.Name = "BTN_DAManager"
        Me.BTN_DAManager.Location = New System.Drawing.Point(249, 258)
        Me.BTN_DAManager.Size = New System.Drawing.Size(75, 23)
        Me.BTN_DAManager.Text = "Manager..."
        Me.TAB_Sizing.Name = "TAB_Sizing"
        Me.TAB_Sizing.Text = "Sizing"
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(578, 350)
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_Sizing.Name = "FRM_Sizing"
        Me.FRM_Sizing.Location = New System.Drawing.Point(6, 6)
        Me.FRM_Sizing.Size = New System.Drawing.Size(162, 102)
        Me.FRM_Sizing.Text = "Sizing"
        Me.OPT_IncludeCost_All.Name = "OPT_IncludeCost_All"
        Me.OPT_IncludeCost_All.Location = New System.Drawing.Point(8, 20)
        Me.OPT_IncludeCost_All.Size = New System.Drawing.Size(140, 20)
        Me.OPT_IncludeCost_All.Text = "All"
        Me.OPT_IncludeCost_CostReportOnly.Name = "OPT_IncludeCost_CostReportOnly"
        Me.OPT_IncludeCost_CostReportOnly.Location = New System.Drawing.Point(8, 46)
        Me.OPT_IncludeCost_CostReportOnly.Size = New System.Drawing.Size(140, 20)
        Me.OPT_IncludeCost_CostReportOnly.Text = "Cost Report Only"
        Me.OPT_IncludeCost_DoNotInclude.Name = "OPT_IncludeCost_DoNotInclude"
        Me.OPT_IncludeCost_DoNotInclude.Location = New System.Drawing.Point(8, 72)
        Me.OPT_IncludeCost_DoNotInclude.Size = New System.Drawing.Size(140, 20)
        Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Include"
        Me.BTN_SetJctCost.Name = "BTN_SetJctCost"
        Me.BTN_SetJctCost.Location = New System.Drawing.Point(174, 6)
        Me.BTN_SetJctCost.Size = New System.Drawing.Size(75, 23)
        Me.BTN_SetJctCost.Text = "Set Cost..."
        Me.LBL_CostDBDesc.Name = "LBL_CostDBDesc"
        Me.LBL_CostDBDesc.Location = New System.Drawing.Point(6, 114)
        Me.LBL_CostDBDesc.Size = New System.Drawing.Size(165, 20)
        Me.LBL_CostDBDesc.Text = "Cost DBDesc"
        Me.LST_CostsInfo.Name = "LST_CostsInfo"
        Me.LST_CostsInfo.Location = New System.Drawing.Point(6, 140)
        Me.LST_CostsInfo.Size = New System.Drawing.Size(560, 200)
        Me.TAB_Notes.Name = "TAB_Notes"
        Me.TAB_Notes.Text = "Notes"
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(578, 305)
        Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
        Me._FRM_TabFolder_4.Size = New System.Drawing.Size(578, 242)
        Me._FRM_TabFolder_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LBL_Undefined.Name = "LBL_Undefined"
        Me.LBL_Undefined.Location = New System.Drawing.Point(6, 6)
        Me.LBL_Undefined.Size = New System.Drawing.Size(165, 20)
        Me.LBL_Undefined.Text = "Undefined"
        Me.LST_Undefined.Name = "LST_Undefined"
        Me.LST_Undefined.Location = New System.Drawing.Point(6, 32)
        Me.LST_Undefined.Size = New System.Drawing.Size(560, 200)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Location = New System.Drawing.Point(6, 551)
        Me.BTN_OK.Size = New System.Drawing.Size(75, 23)
        Me.BTN_OK.Text = "OK"
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Location = New System.Drawing.Point(87, 551)
        Me.BTN_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.Location = New System.Drawing.Point(168, 551)
        Me.BTN_Help.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Help.Text = "Help"
        Me.FRM_Pipes.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_UpstreamPipe, Me.LBL_ConnectedPipe_Upstream, Me.LBL_DownstreamPipe, Me.LBL_ConnectedPipe_Downstream})
        Me.FRM_Elevation.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_ElevationIn, Me.TXT_Elevation, Me.CMB_ElevationUnits, Me.LBL_ElevationOut, Me.TXT_ElevationOut, Me.CHK_ElevationSame})
        Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_JetPumpModel, Me.TAB_Optional, Me.TAB_DesignAlerts, Me.TAB_Sizing, Me.TAB_Notes, Me.TAB_Status})
        Me.TAB_JetPumpModel.Controls.AddRange(New System.Windows.Forms.Control() {Me._FRM_TabFolder_0})
        Me._FRM_TabFolder_0.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_SupplyFLow, Me.FRM_SupplyPressure, Me.FRM_Temp, Me.IMG_JetPump, Me.LBL_MaxFlow, Me.TXT_MaxFlow, Me.LBL_PMaxFlow, Me.TXT_PMaxFlow, Me.LBL_PZeroFlow, Me.TXT_PZeroFlow})
        Me.FRM_SupplyFLow.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_SupplyFlowType_Volumetric, Me.OPT_SupplyFlowType_Mass, Me.TXT_SupplyFlow, Me.CMB_SupplyFlowUnits, Me.IMG_Flow})
        Me.FRM_SupplyPressure.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_SupplyPressureType_Pressure, Me.OPT_SupplyPressureType_Head, Me.TXT_SupplyPressure, Me.CMB_SupplyPressureUnits, Me.IMG_Pressure})
        Me.FRM_Temp.Controls.AddRange(New System.Windows.Forms.Control() {Me.TXT_SupplyTemp, Me.CMB_SupplyTempUnits})
        Me.TAB_Optional.Controls.AddRange(New System.Windows.Forms.Control() {Me._FRM_TabFolder_1})
        Me._FRM_TabFolder_1.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_SpecialCondition, Me.FRM_Display, Me.FRM_Design, Me.FRM_InitialPressure, Me.FRM_Icon})
        Me.FRM_SpecialCondition.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_SpecialCondition_None, Me.OPT_SpecialCondition_Closed})
        Me.FRM_Display.Controls.AddRange(New System.Windows.Forms.Control() {Me.CHK_DisplayNumber, Me.CHK_DisplayName})
        Me.FRM_Design.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label12, Me.TXT_DesignFactorJct})
        Me.FRM_InitialPressure.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_InitialPressure_Pressure, Me.OPT_InitialPressure_Head, Me.TXT_InitialPressure, Me.CMB_InitialPressureUnits, Me.LBL_InitialTemperature, Me.TXT_InitialTemperature, Me.CMB_InitialTemperatureUnits})
        Me.FRM_Icon.Controls.AddRange(New System.Windows.Forms.Control() {Me.CHK_DefaultIconSize, Me.IMG_Icon, Me.LBL_IconSize, Me.CMB_IconSize, Me.BTN_ChangeIcon})
        Me.TAB_DesignAlerts.Controls.AddRange(New System.Windows.Forms.Control() {Me._FRM_DesignAlerts})
        Me._FRM_DesignAlerts.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.LST_DesignAlerts, Me.BTN_DAAll, Me.BTN_DANone, Me.BTN_DAInvert, Me.BTN_DAManager})
        Me.TAB_Sizing.Controls.AddRange(New System.Windows.Forms.Control() {Me._FRM_TabFolder_2})
        Me._FRM_TabFolder_2.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_Sizing, Me.BTN_SetJctCost, Me.LBL_CostDBDesc, Me.LST_CostsInfo})
        Me.FRM_Sizing.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_IncludeCost_All, Me.OPT_IncludeCost_CostReportOnly, Me.OPT_IncludeCost_DoNotInclude})
        Me.TAB_Notes.Controls.AddRange(New System.Windows.Forms.Control() {Me._FRM_TabFolder_3})
        Me._FRM_TabFolder_3.Controls.AddRange(New System.Windows.Forms.Control() {Me.TXT_Notes, Me.BTN_ClearText})
        Me.TAB_Status.Controls.AddRange(New System.Windows.Forms.Control() {Me._FRM_TabFolder_4})
        Me._FRM_TabFolder_4.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_Undefined, Me.LST_Undefined})
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_JctNumber, Me.TXT_JctNumber, Me.LBL_Name, Me.CMB_Name, Me.LBL_CustomList, Me.CMB_CustomList, Me.LBL_SameAs, Me.CMB_SameAs, Me.BTN_Jump, Me.LBL_ReadOnly, Me.FRM_Pipes, Me.FRM_Elevation, Me.TAB_Specs, Me.BTN_OK, Me.BTN_Cancel, Me.BTN_Help})
        Me.AcceptButton = Me.BTN_OK
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(843, 584)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "JetPumpForm"
        Me.Text = "Jet Pump Junction"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me._FRM_TabFolder_4.ResumeLayout(False)
        Me.TAB_Status.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me.TAB_Notes.ResumeLayout(False)
        Me.FRM_Sizing.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.TAB_Sizing.ResumeLayout(False)
        Me._FRM_DesignAlerts.ResumeLayout(False)
        Me.TAB_DesignAlerts.ResumeLayout(False)
        Me.FRM_Icon.ResumeLayout(False)
        Me.FRM_InitialPressure.ResumeLayout(False)
        Me.FRM_Design.ResumeLayout(False)
        Me.FRM_Display.ResumeLayout(False)
        Me.FRM_SpecialCondition.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.TAB_Optional.ResumeLayout(False)
        Me.FRM_Temp.ResumeLayout(False)
        Me.FRM_SupplyPressure.ResumeLayout(False)
        Me.FRM_SupplyFLow.ResumeLayout(False)
        Me._FRM_TabFolder_0.ResumeLayout(False)
        Me.TAB_JetPumpModel.ResumeLayout(False)
        Me.FRM_Elevation.ResumeLayout(False)
        Me.FRM_Pipes.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
