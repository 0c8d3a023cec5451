' The designer part of the start-up dialog: InitializeComponent builds the controls that the
' other StartupControl parts declare (the three columns open a model, start a new model and
' resources; the modeling preferences panel with its navigation bar; the actions strip).
Partial Class StartupControl
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PNL_Banner = New CodeBase.RENVEVIAPanel()
        Me.PNL_OpenModelContainer = New System.Windows.Forms.Panel()
        Me.PNL_OpenModelBanner = New CodeBase.RENVEVIAPanel()
        Me.PNL_OpenModel = New System.Windows.Forms.Panel()
        Me.LBL_MyFilesHeader = New System.Windows.Forms.Label()
        Me.LLBL_File1 = New System.Windows.Forms.LinkLabel()
        Me.LLBL_File2 = New System.Windows.Forms.LinkLabel()
        Me.LLBL_File3 = New System.Windows.Forms.LinkLabel()
        Me.LLBL_File4 = New System.Windows.Forms.LinkLabel()
        Me.LLBL_File5 = New System.Windows.Forms.LinkLabel()
        Me.LBL_OtherFilesHeader = New System.Windows.Forms.Label()
        Me.BTN_BrowseToFile = New System.Windows.Forms.Button()
        Me.BTN_ShowExamples = New System.Windows.Forms.Button()
        Me.PNL_FastTrackContainer = New System.Windows.Forms.Panel()
        Me.PNL_FastTrackBanner = New CodeBase.RENVEVIAPanel()
        Me.PNL_FastTrack = New System.Windows.Forms.Panel()
        Me.LBL_ModulesHeader = New System.Windows.Forms.Label()
        Me.CHK_XTS = New System.Windows.Forms.CheckBox()
        Me.LBL_XTS = New System.Windows.Forms.Label()
        Me.CHK_GSC = New System.Windows.Forms.CheckBox()
        Me.LBL_GSC = New System.Windows.Forms.Label()
        Me.CHK_SSL = New System.Windows.Forms.CheckBox()
        Me.LBL_SSL = New System.Windows.Forms.Label()
        Me.CHK_PFA = New System.Windows.Forms.CheckBox()
        Me.LBL_PFA = New System.Windows.Forms.Label()
        Me.CHK_APS = New System.Windows.Forms.CheckBox()
        Me.LBL_APS = New System.Windows.Forms.Label()
        Me.CHK_ANS = New System.Windows.Forms.CheckBox()
        Me.LBL_ANS = New System.Windows.Forms.Label()
        Me.LBL_WorkingFluidHeader = New System.Windows.Forms.Label()
        Me.OPT_NoFluid = New System.Windows.Forms.RadioButton()
        Me.OPT_Water = New System.Windows.Forms.RadioButton()
        Me.OPT_RecentFluid = New System.Windows.Forms.RadioButton()
        Me.CMB_RecentFluids = New CodeBase.AFTComboBox()
        Me.LBL_FluidPressure = New System.Windows.Forms.Label()
        Me.TXT_Pressure = New System.Windows.Forms.TextBox()
        Me.CMB_PressureUnits = New CodeBase.AFTComboBox()
        Me.LBL_FluidTemperature = New System.Windows.Forms.Label()
        Me.TXT_Temperature = New System.Windows.Forms.TextBox()
        Me.CMB_TemperatureUnits = New CodeBase.AFTComboBox()
        Me.CHK_HeatTransfer = New System.Windows.Forms.CheckBox()
        Me.LBL_ModelingPrefHeader = New System.Windows.Forms.Label()
        Me.LBL_ModelPrefSummary = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_Modify = New System.Windows.Forms.Button()
        Me.BTN_BuildModel = New System.Windows.Forms.Button()
        Me.PNL_GettingStartedContainer = New System.Windows.Forms.Panel()
        Me.PNL_GettingStartedBanner = New CodeBase.RENVEVIAPanel()
        Me.PNL_GettingStarted = New System.Windows.Forms.Panel()
        Me.LBL_UserSetupHeader = New System.Windows.Forms.Label()
        Me.LLBL_CustomSetup = New System.Windows.Forms.LinkLabel()
        Me.LBL_CurrentlyUsing = New System.Windows.Forms.Label()
        Me.LLBL_LatestRelease = New System.Windows.Forms.LinkLabel()
        Me.LLBL_Subscriptions = New System.Windows.Forms.LinkLabel()
        Me.LBL_QuickStartHeader = New System.Windows.Forms.Label()
        Me.LBL_QuickStartGuide = New System.Windows.Forms.Label()
        Me.LLBL_QuickStartEnglish = New System.Windows.Forms.LinkLabel()
        Me.LLBL_QuickStartSI = New System.Windows.Forms.LinkLabel()
        Me.LBL_QSVideo = New System.Windows.Forms.Label()
        Me.LLBL_QSVideoEnglish = New System.Windows.Forms.LinkLabel()
        Me.LLBL_QSVideoSI = New System.Windows.Forms.LinkLabel()
        Me.LBL_HelpFilesHeader = New System.Windows.Forms.Label()
        Me.LBL_OpenHelpFile = New System.Windows.Forms.Label()
        Me.LLBL_AppHelpFileEng = New System.Windows.Forms.LinkLabel()
        Me.LBL_OpenExampleHelpFile = New System.Windows.Forms.Label()
        Me.LLBL_ExampleHelpEnglish = New System.Windows.Forms.LinkLabel()
        Me.LBL_ExampleHelpSI = New System.Windows.Forms.LinkLabel()
        Me.LBL_VideoHeader = New System.Windows.Forms.Label()
        Me.LLBL_OnlineTutorials = New System.Windows.Forms.LinkLabel()
        Me.PNL_ModelingPrefContainer = New System.Windows.Forms.Panel()
        Me.PNL_ModelingPrefPanelBanner = New CodeBase.RENVEVIAPanel()
        Me.PNL_ModelingPref = New System.Windows.Forms.Panel()
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl()
        Me.LBL_SettingsAppConfig = New System.Windows.Forms.Label()
        Me.BTN_RememberPreferences = New System.Windows.Forms.Button()
        Me.BTN_Discard = New System.Windows.Forms.Button()
        Me.NavBarGroupUnits = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.FRM_UnitSystem = New System.Windows.Forms.GroupBox()
        Me.OPT_UnitSystem_US = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitSystem_Metric = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitSystem_BothUS = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitSystem_BothMetric = New System.Windows.Forms.RadioButton()
        Me.FRM_UnitFilter = New System.Windows.Forms.GroupBox()
        Me.OPT_UnitsAll = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitsCommon = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitsCommonPlusIndustry = New System.Windows.Forms.RadioButton()
        Me.FRM_UnitIndustry = New System.Windows.Forms.GroupBox()
        Me.CHK_UnitsPetroleum = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsPipeline = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsCivil = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsDucting = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsSlurry = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitCompressedAir = New System.Windows.Forms.CheckBox()
        Me.CHK_UpdateOutputControl = New System.Windows.Forms.CheckBox()
        Me.BTN_ShowSampleUnit = New System.Windows.Forms.CheckBox()
        Me.PNL_SampleUnits = New System.Windows.Forms.Panel()
        Me.BTN_CloseUnitTreeView = New System.Windows.Forms.Button()
        Me.TVW_SampleUnits = New System.Windows.Forms.TreeView()
        Me.NavBarGroupLanguage = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.LBL_OutputLanguage = New System.Windows.Forms.Label()
        Me.LST_Lanquage = New CodeBase.AFTListBox()
        Me.NavBarGroupWorkspace = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.FRM_PipeDrawingMode = New System.Windows.Forms.GroupBox()
        Me.OPT_DrawMode2D = New System.Windows.Forms.RadioButton()
        Me.OPT_DrawModeIsometric = New System.Windows.Forms.RadioButton()
        Me.CHK_ShowGrid = New System.Windows.Forms.CheckBox()
        Me.NavBarGroupPipeMaterial = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.LBL_DefaultMaterial = New System.Windows.Forms.Label()
        Me.LST_DefaultMaterial = New CodeBase.AFTListBox()
        Me.LBL_PipeMatNote = New System.Windows.Forms.Label()
        Me.NavBarGroupNFPA = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.FRM_EnableNFPA = New CodeBase.RENVEVIACheckedGroupBox()
        Me.FRM_Configuration = New System.Windows.Forms.GroupBox()
        Me.OPT_QuickEasy = New System.Windows.Forms.RadioButton()
        Me.OPT_Exhaustive = New System.Windows.Forms.RadioButton()
        Me.FRM_InitialValues = New System.Windows.Forms.GroupBox()
        Me.LBL_HWValue = New System.Windows.Forms.Label()
        Me.TXT_HWValue = New System.Windows.Forms.TextBox()
        Me.LBL_AbmientPressure = New System.Windows.Forms.Label()
        Me.TXT_AmbientPressure = New System.Windows.Forms.TextBox()
        Me.CMB_AmbientPressureUnits = New CodeBase.AFTComboBox()
        Me.PNL_Actions = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LBL_VerAndDate = New System.Windows.Forms.Label()
        Me.LBL_StudentVersion = New System.Windows.Forms.Label()
        Me.CHK_DontShowAgain = New System.Windows.Forms.CheckBox()
        Me.BTN_GoToWorkspace = New System.Windows.Forms.Button()
        Me.pnlAlert = New System.Windows.Forms.Panel()
        Me.picAlert = New System.Windows.Forms.PictureBox()
        Me.lblAlertTitle = New System.Windows.Forms.Label()
        Me.lblAlertText = New System.Windows.Forms.Label()
        Me.lnkAlert = New System.Windows.Forms.LinkLabel()
        Me.NavBarUnits = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarLanguage = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarWorkspace = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarPipeMaterial = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarNFPA = New DevExpress.XtraNavBar.NavBarGroup()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'PNL_Banner
        '
        Me.PNL_Banner.Location = New System.Drawing.Point(0, 0)
        Me.PNL_Banner.Name = "PNL_Banner"
        Me.PNL_Banner.Size = New System.Drawing.Size(1040, 12)
        Me.PNL_Banner.TabIndex = 0
        '
        'PNL_OpenModelContainer
        '
        Me.PNL_OpenModelContainer.Controls.AddRange(New System.Windows.Forms.Control() {Me.PNL_OpenModelBanner, Me.PNL_OpenModel})
        Me.PNL_OpenModelContainer.Location = New System.Drawing.Point(18, 17)
        Me.PNL_OpenModelContainer.Name = "PNL_OpenModelContainer"
        Me.PNL_OpenModelContainer.Size = New System.Drawing.Size(280, 540)
        Me.PNL_OpenModelContainer.TabIndex = 1
        '
        'PNL_OpenModelBanner
        '
        Me.PNL_OpenModelBanner.Location = New System.Drawing.Point(0, 0)
        Me.PNL_OpenModelBanner.Name = "PNL_OpenModelBanner"
        Me.PNL_OpenModelBanner.Size = New System.Drawing.Size(280, 26)
        Me.PNL_OpenModelBanner.TabIndex = 0
        '
        'PNL_OpenModel
        '
        Me.PNL_OpenModel.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_MyFilesHeader, Me.LLBL_File1, Me.LLBL_File2, Me.LLBL_File3, Me.LLBL_File4, Me.LLBL_File5, Me.LBL_OtherFilesHeader, Me.BTN_BrowseToFile, Me.BTN_ShowExamples})
        Me.PNL_OpenModel.Location = New System.Drawing.Point(0, 26)
        Me.PNL_OpenModel.Name = "PNL_OpenModel"
        Me.PNL_OpenModel.Size = New System.Drawing.Size(280, 514)
        Me.PNL_OpenModel.TabIndex = 1
        '
        'LBL_MyFilesHeader
        '
        Me.LBL_MyFilesHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.LBL_MyFilesHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_MyFilesHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_MyFilesHeader.Location = New System.Drawing.Point(0, 8)
        Me.LBL_MyFilesHeader.Name = "LBL_MyFilesHeader"
        Me.LBL_MyFilesHeader.Size = New System.Drawing.Size(280, 20)
        Me.LBL_MyFilesHeader.TabIndex = 0
        '
        'LLBL_File1
        '
        Me.LLBL_File1.Visible = False
        Me.LLBL_File1.AutoEllipsis = True
        Me.LLBL_File1.Location = New System.Drawing.Point(16, 32)
        Me.LLBL_File1.Name = "LLBL_File1"
        Me.LLBL_File1.Size = New System.Drawing.Size(256, 20)
        Me.LLBL_File1.TabIndex = 1
        '
        'LLBL_File2
        '
        Me.LLBL_File2.Visible = False
        Me.LLBL_File2.AutoEllipsis = True
        Me.LLBL_File2.Location = New System.Drawing.Point(16, 54)
        Me.LLBL_File2.Name = "LLBL_File2"
        Me.LLBL_File2.Size = New System.Drawing.Size(256, 20)
        Me.LLBL_File2.TabIndex = 2
        '
        'LLBL_File3
        '
        Me.LLBL_File3.Visible = False
        Me.LLBL_File3.AutoEllipsis = True
        Me.LLBL_File3.Location = New System.Drawing.Point(16, 76)
        Me.LLBL_File3.Name = "LLBL_File3"
        Me.LLBL_File3.Size = New System.Drawing.Size(256, 20)
        Me.LLBL_File3.TabIndex = 3
        '
        'LLBL_File4
        '
        Me.LLBL_File4.Visible = False
        Me.LLBL_File4.AutoEllipsis = True
        Me.LLBL_File4.Location = New System.Drawing.Point(16, 98)
        Me.LLBL_File4.Name = "LLBL_File4"
        Me.LLBL_File4.Size = New System.Drawing.Size(256, 20)
        Me.LLBL_File4.TabIndex = 4
        '
        'LLBL_File5
        '
        Me.LLBL_File5.Visible = False
        Me.LLBL_File5.AutoEllipsis = True
        Me.LLBL_File5.Location = New System.Drawing.Point(16, 120)
        Me.LLBL_File5.Name = "LLBL_File5"
        Me.LLBL_File5.Size = New System.Drawing.Size(256, 20)
        Me.LLBL_File5.TabIndex = 5
        '
        'LBL_OtherFilesHeader
        '
        Me.LBL_OtherFilesHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.LBL_OtherFilesHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_OtherFilesHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_OtherFilesHeader.Location = New System.Drawing.Point(0, 150)
        Me.LBL_OtherFilesHeader.Name = "LBL_OtherFilesHeader"
        Me.LBL_OtherFilesHeader.Size = New System.Drawing.Size(280, 20)
        Me.LBL_OtherFilesHeader.TabIndex = 6
        '
        'BTN_BrowseToFile
        '
        Me.BTN_BrowseToFile.Location = New System.Drawing.Point(16, 178)
        Me.BTN_BrowseToFile.Name = "BTN_BrowseToFile"
        Me.BTN_BrowseToFile.Size = New System.Drawing.Size(248, 28)
        Me.BTN_BrowseToFile.TabIndex = 7
        '
        'BTN_ShowExamples
        '
        Me.BTN_ShowExamples.Location = New System.Drawing.Point(16, 212)
        Me.BTN_ShowExamples.Name = "BTN_ShowExamples"
        Me.BTN_ShowExamples.Size = New System.Drawing.Size(248, 28)
        Me.BTN_ShowExamples.TabIndex = 8
        '
        'PNL_FastTrackContainer
        '
        Me.PNL_FastTrackContainer.Controls.AddRange(New System.Windows.Forms.Control() {Me.PNL_FastTrackBanner, Me.PNL_FastTrack})
        Me.PNL_FastTrackContainer.Location = New System.Drawing.Point(309, 17)
        Me.PNL_FastTrackContainer.Name = "PNL_FastTrackContainer"
        Me.PNL_FastTrackContainer.Size = New System.Drawing.Size(400, 540)
        Me.PNL_FastTrackContainer.TabIndex = 2
        '
        'PNL_FastTrackBanner
        '
        Me.PNL_FastTrackBanner.Location = New System.Drawing.Point(0, 0)
        Me.PNL_FastTrackBanner.Name = "PNL_FastTrackBanner"
        Me.PNL_FastTrackBanner.Size = New System.Drawing.Size(400, 26)
        Me.PNL_FastTrackBanner.TabIndex = 0
        '
        'PNL_FastTrack
        '
        Me.PNL_FastTrack.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_ModulesHeader, Me.CHK_XTS, Me.LBL_XTS, Me.CHK_GSC, Me.LBL_GSC, Me.CHK_SSL, Me.LBL_SSL, Me.CHK_PFA, Me.LBL_PFA, Me.CHK_APS, Me.LBL_APS, Me.CHK_ANS, Me.LBL_ANS, Me.LBL_WorkingFluidHeader, Me.OPT_NoFluid, Me.OPT_Water, Me.OPT_RecentFluid, Me.CMB_RecentFluids, Me.LBL_FluidPressure, Me.TXT_Pressure, Me.CMB_PressureUnits, Me.LBL_FluidTemperature, Me.TXT_Temperature, Me.CMB_TemperatureUnits, Me.CHK_HeatTransfer, Me.LBL_ModelingPrefHeader, Me.LBL_ModelPrefSummary, Me.BTN_Modify, Me.BTN_BuildModel})
        Me.PNL_FastTrack.Location = New System.Drawing.Point(0, 26)
        Me.PNL_FastTrack.Name = "PNL_FastTrack"
        Me.PNL_FastTrack.Size = New System.Drawing.Size(400, 514)
        Me.PNL_FastTrack.TabIndex = 1
        '
        'LBL_ModulesHeader
        '
        Me.LBL_ModulesHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.LBL_ModulesHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_ModulesHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_ModulesHeader.Location = New System.Drawing.Point(0, 8)
        Me.LBL_ModulesHeader.Name = "LBL_ModulesHeader"
        Me.LBL_ModulesHeader.Size = New System.Drawing.Size(368, 20)
        Me.LBL_ModulesHeader.TabIndex = 0
        '
        'CHK_XTS
        '
        Me.CHK_XTS.Location = New System.Drawing.Point(16, 32)
        Me.CHK_XTS.Name = "CHK_XTS"
        Me.CHK_XTS.Size = New System.Drawing.Size(220, 20)
        Me.CHK_XTS.TabIndex = 1
        '
        'LBL_XTS
        '
        Me.LBL_XTS.ForeColor = System.Drawing.Color.Firebrick
        Me.LBL_XTS.Visible = False
        Me.LBL_XTS.Location = New System.Drawing.Point(240, 34)
        Me.LBL_XTS.Name = "LBL_XTS"
        Me.LBL_XTS.Size = New System.Drawing.Size(150, 18)
        Me.LBL_XTS.TabIndex = 2
        '
        'CHK_GSC
        '
        Me.CHK_GSC.Location = New System.Drawing.Point(16, 54)
        Me.CHK_GSC.Name = "CHK_GSC"
        Me.CHK_GSC.Size = New System.Drawing.Size(220, 20)
        Me.CHK_GSC.TabIndex = 3
        '
        'LBL_GSC
        '
        Me.LBL_GSC.ForeColor = System.Drawing.Color.Firebrick
        Me.LBL_GSC.Visible = False
        Me.LBL_GSC.Location = New System.Drawing.Point(240, 56)
        Me.LBL_GSC.Name = "LBL_GSC"
        Me.LBL_GSC.Size = New System.Drawing.Size(150, 18)
        Me.LBL_GSC.TabIndex = 4
        '
        'CHK_SSL
        '
        Me.CHK_SSL.Location = New System.Drawing.Point(16, 76)
        Me.CHK_SSL.Name = "CHK_SSL"
        Me.CHK_SSL.Size = New System.Drawing.Size(220, 20)
        Me.CHK_SSL.TabIndex = 5
        '
        'LBL_SSL
        '
        Me.LBL_SSL.ForeColor = System.Drawing.Color.Firebrick
        Me.LBL_SSL.Visible = False
        Me.LBL_SSL.Location = New System.Drawing.Point(240, 78)
        Me.LBL_SSL.Name = "LBL_SSL"
        Me.LBL_SSL.Size = New System.Drawing.Size(150, 18)
        Me.LBL_SSL.TabIndex = 6
        '
        'CHK_PFA
        '
        Me.CHK_PFA.Location = New System.Drawing.Point(16, 98)
        Me.CHK_PFA.Name = "CHK_PFA"
        Me.CHK_PFA.Size = New System.Drawing.Size(220, 20)
        Me.CHK_PFA.TabIndex = 7
        '
        'LBL_PFA
        '
        Me.LBL_PFA.ForeColor = System.Drawing.Color.Firebrick
        Me.LBL_PFA.Visible = False
        Me.LBL_PFA.Location = New System.Drawing.Point(240, 100)
        Me.LBL_PFA.Name = "LBL_PFA"
        Me.LBL_PFA.Size = New System.Drawing.Size(150, 18)
        Me.LBL_PFA.TabIndex = 8
        '
        'CHK_APS
        '
        Me.CHK_APS.Location = New System.Drawing.Point(16, 120)
        Me.CHK_APS.Name = "CHK_APS"
        Me.CHK_APS.Size = New System.Drawing.Size(220, 20)
        Me.CHK_APS.TabIndex = 9
        '
        'LBL_APS
        '
        Me.LBL_APS.ForeColor = System.Drawing.Color.Firebrick
        Me.LBL_APS.Visible = False
        Me.LBL_APS.Location = New System.Drawing.Point(240, 122)
        Me.LBL_APS.Name = "LBL_APS"
        Me.LBL_APS.Size = New System.Drawing.Size(150, 18)
        Me.LBL_APS.TabIndex = 10
        '
        'CHK_ANS
        '
        Me.CHK_ANS.Location = New System.Drawing.Point(16, 142)
        Me.CHK_ANS.Name = "CHK_ANS"
        Me.CHK_ANS.Size = New System.Drawing.Size(220, 20)
        Me.CHK_ANS.TabIndex = 11
        '
        'LBL_ANS
        '
        Me.LBL_ANS.ForeColor = System.Drawing.Color.Firebrick
        Me.LBL_ANS.Visible = False
        Me.LBL_ANS.Location = New System.Drawing.Point(240, 144)
        Me.LBL_ANS.Name = "LBL_ANS"
        Me.LBL_ANS.Size = New System.Drawing.Size(150, 18)
        Me.LBL_ANS.TabIndex = 12
        '
        'LBL_WorkingFluidHeader
        '
        Me.LBL_WorkingFluidHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.LBL_WorkingFluidHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_WorkingFluidHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_WorkingFluidHeader.Location = New System.Drawing.Point(0, 170)
        Me.LBL_WorkingFluidHeader.Name = "LBL_WorkingFluidHeader"
        Me.LBL_WorkingFluidHeader.Size = New System.Drawing.Size(368, 20)
        Me.LBL_WorkingFluidHeader.TabIndex = 13
        '
        'OPT_NoFluid
        '
        Me.OPT_NoFluid.Location = New System.Drawing.Point(16, 194)
        Me.OPT_NoFluid.Name = "OPT_NoFluid"
        Me.OPT_NoFluid.Size = New System.Drawing.Size(340, 20)
        Me.OPT_NoFluid.TabIndex = 14
        '
        'OPT_Water
        '
        Me.OPT_Water.Location = New System.Drawing.Point(16, 216)
        Me.OPT_Water.Name = "OPT_Water"
        Me.OPT_Water.Size = New System.Drawing.Size(340, 20)
        Me.OPT_Water.TabIndex = 15
        '
        'OPT_RecentFluid
        '
        Me.OPT_RecentFluid.Location = New System.Drawing.Point(16, 238)
        Me.OPT_RecentFluid.Name = "OPT_RecentFluid"
        Me.OPT_RecentFluid.Size = New System.Drawing.Size(340, 20)
        Me.OPT_RecentFluid.TabIndex = 16
        '
        'CMB_RecentFluids
        '
        Me.CMB_RecentFluids.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RecentFluids.Location = New System.Drawing.Point(36, 260)
        Me.CMB_RecentFluids.Name = "CMB_RecentFluids"
        Me.CMB_RecentFluids.Size = New System.Drawing.Size(326, 21)
        Me.CMB_RecentFluids.TabIndex = 17
        '
        'LBL_FluidPressure
        '
        Me.LBL_FluidPressure.AutoSize = True
        Me.LBL_FluidPressure.Location = New System.Drawing.Point(36, 291)
        Me.LBL_FluidPressure.Name = "LBL_FluidPressure"
        Me.LBL_FluidPressure.Size = New System.Drawing.Size(80, 18)
        Me.LBL_FluidPressure.TabIndex = 18
        '
        'TXT_Pressure
        '
        Me.TXT_Pressure.Location = New System.Drawing.Point(120, 288)
        Me.TXT_Pressure.Name = "TXT_Pressure"
        Me.TXT_Pressure.Size = New System.Drawing.Size(80, 20)
        Me.TXT_Pressure.TabIndex = 19
        '
        'CMB_PressureUnits
        '
        Me.CMB_PressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_PressureUnits.Location = New System.Drawing.Point(204, 288)
        Me.CMB_PressureUnits.Name = "CMB_PressureUnits"
        Me.CMB_PressureUnits.Size = New System.Drawing.Size(100, 21)
        Me.CMB_PressureUnits.TabIndex = 20
        '
        'LBL_FluidTemperature
        '
        Me.LBL_FluidTemperature.AutoSize = True
        Me.LBL_FluidTemperature.Location = New System.Drawing.Point(36, 315)
        Me.LBL_FluidTemperature.Name = "LBL_FluidTemperature"
        Me.LBL_FluidTemperature.Size = New System.Drawing.Size(80, 18)
        Me.LBL_FluidTemperature.TabIndex = 21
        '
        'TXT_Temperature
        '
        Me.TXT_Temperature.Location = New System.Drawing.Point(120, 312)
        Me.TXT_Temperature.Name = "TXT_Temperature"
        Me.TXT_Temperature.Size = New System.Drawing.Size(80, 20)
        Me.TXT_Temperature.TabIndex = 22
        '
        'CMB_TemperatureUnits
        '
        Me.CMB_TemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_TemperatureUnits.Location = New System.Drawing.Point(204, 312)
        Me.CMB_TemperatureUnits.Name = "CMB_TemperatureUnits"
        Me.CMB_TemperatureUnits.Size = New System.Drawing.Size(100, 21)
        Me.CMB_TemperatureUnits.TabIndex = 23
        '
        'CHK_HeatTransfer
        '
        Me.CHK_HeatTransfer.Location = New System.Drawing.Point(36, 338)
        Me.CHK_HeatTransfer.Name = "CHK_HeatTransfer"
        Me.CHK_HeatTransfer.Size = New System.Drawing.Size(300, 20)
        Me.CHK_HeatTransfer.TabIndex = 24
        '
        'LBL_ModelingPrefHeader
        '
        Me.LBL_ModelingPrefHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.LBL_ModelingPrefHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_ModelingPrefHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_ModelingPrefHeader.Location = New System.Drawing.Point(0, 366)
        Me.LBL_ModelingPrefHeader.Name = "LBL_ModelingPrefHeader"
        Me.LBL_ModelingPrefHeader.Size = New System.Drawing.Size(368, 20)
        Me.LBL_ModelingPrefHeader.TabIndex = 25
        '
        'LBL_ModelPrefSummary
        '
        Me.LBL_ModelPrefSummary.AllowHtmlString = True
        Me.LBL_ModelPrefSummary.Location = New System.Drawing.Point(16, 390)
        Me.LBL_ModelPrefSummary.Name = "LBL_ModelPrefSummary"
        Me.LBL_ModelPrefSummary.Size = New System.Drawing.Size(348, 60)
        Me.LBL_ModelPrefSummary.TabIndex = 26
        '
        'BTN_Modify
        '
        Me.BTN_Modify.Location = New System.Drawing.Point(270, 452)
        Me.BTN_Modify.Name = "BTN_Modify"
        Me.BTN_Modify.Size = New System.Drawing.Size(110, 26)
        Me.BTN_Modify.TabIndex = 27
        '
        'BTN_BuildModel
        '
        Me.BTN_BuildModel.Location = New System.Drawing.Point(100, 480)
        Me.BTN_BuildModel.Name = "BTN_BuildModel"
        Me.BTN_BuildModel.Size = New System.Drawing.Size(200, 30)
        Me.BTN_BuildModel.TabIndex = 28
        '
        'PNL_GettingStartedContainer
        '
        Me.PNL_GettingStartedContainer.Controls.AddRange(New System.Windows.Forms.Control() {Me.PNL_GettingStartedBanner, Me.PNL_GettingStarted})
        Me.PNL_GettingStartedContainer.Location = New System.Drawing.Point(720, 17)
        Me.PNL_GettingStartedContainer.Name = "PNL_GettingStartedContainer"
        Me.PNL_GettingStartedContainer.Size = New System.Drawing.Size(300, 540)
        Me.PNL_GettingStartedContainer.TabIndex = 3
        '
        'PNL_GettingStartedBanner
        '
        Me.PNL_GettingStartedBanner.Location = New System.Drawing.Point(0, 0)
        Me.PNL_GettingStartedBanner.Name = "PNL_GettingStartedBanner"
        Me.PNL_GettingStartedBanner.Size = New System.Drawing.Size(300, 26)
        Me.PNL_GettingStartedBanner.TabIndex = 0
        '
        'PNL_GettingStarted
        '
        Me.PNL_GettingStarted.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_UserSetupHeader, Me.LLBL_CustomSetup, Me.LBL_CurrentlyUsing, Me.LLBL_LatestRelease, Me.LLBL_Subscriptions, Me.LBL_QuickStartHeader, Me.LBL_QuickStartGuide, Me.LLBL_QuickStartEnglish, Me.LLBL_QuickStartSI, Me.LBL_QSVideo, Me.LLBL_QSVideoEnglish, Me.LLBL_QSVideoSI, Me.LBL_HelpFilesHeader, Me.LBL_OpenHelpFile, Me.LLBL_AppHelpFileEng, Me.LBL_OpenExampleHelpFile, Me.LLBL_ExampleHelpEnglish, Me.LBL_ExampleHelpSI, Me.LBL_VideoHeader, Me.LLBL_OnlineTutorials})
        Me.PNL_GettingStarted.Location = New System.Drawing.Point(0, 26)
        Me.PNL_GettingStarted.Name = "PNL_GettingStarted"
        Me.PNL_GettingStarted.Size = New System.Drawing.Size(300, 514)
        Me.PNL_GettingStarted.TabIndex = 1
        '
        'LBL_UserSetupHeader
        '
        Me.LBL_UserSetupHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.LBL_UserSetupHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_UserSetupHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_UserSetupHeader.Location = New System.Drawing.Point(0, 8)
        Me.LBL_UserSetupHeader.Name = "LBL_UserSetupHeader"
        Me.LBL_UserSetupHeader.Size = New System.Drawing.Size(300, 20)
        Me.LBL_UserSetupHeader.TabIndex = 0
        '
        'LLBL_CustomSetup
        '
        Me.LLBL_CustomSetup.Location = New System.Drawing.Point(16, 32)
        Me.LLBL_CustomSetup.Name = "LLBL_CustomSetup"
        Me.LLBL_CustomSetup.Size = New System.Drawing.Size(270, 18)
        Me.LLBL_CustomSetup.TabIndex = 1
        '
        'LBL_CurrentlyUsing
        '
        Me.LBL_CurrentlyUsing.Location = New System.Drawing.Point(16, 54)
        Me.LBL_CurrentlyUsing.Name = "LBL_CurrentlyUsing"
        Me.LBL_CurrentlyUsing.Size = New System.Drawing.Size(270, 18)
        Me.LBL_CurrentlyUsing.TabIndex = 2
        '
        'LLBL_LatestRelease
        '
        Me.LLBL_LatestRelease.Location = New System.Drawing.Point(16, 76)
        Me.LLBL_LatestRelease.Name = "LLBL_LatestRelease"
        Me.LLBL_LatestRelease.Size = New System.Drawing.Size(270, 18)
        Me.LLBL_LatestRelease.TabIndex = 3
        '
        'LLBL_Subscriptions
        '
        Me.LLBL_Subscriptions.Location = New System.Drawing.Point(16, 98)
        Me.LLBL_Subscriptions.Name = "LLBL_Subscriptions"
        Me.LLBL_Subscriptions.Size = New System.Drawing.Size(270, 18)
        Me.LLBL_Subscriptions.TabIndex = 4
        '
        'LBL_QuickStartHeader
        '
        Me.LBL_QuickStartHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.LBL_QuickStartHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_QuickStartHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_QuickStartHeader.Location = New System.Drawing.Point(0, 126)
        Me.LBL_QuickStartHeader.Name = "LBL_QuickStartHeader"
        Me.LBL_QuickStartHeader.Size = New System.Drawing.Size(300, 20)
        Me.LBL_QuickStartHeader.TabIndex = 5
        '
        'LBL_QuickStartGuide
        '
        Me.LBL_QuickStartGuide.Location = New System.Drawing.Point(16, 150)
        Me.LBL_QuickStartGuide.Name = "LBL_QuickStartGuide"
        Me.LBL_QuickStartGuide.Size = New System.Drawing.Size(150, 18)
        Me.LBL_QuickStartGuide.TabIndex = 6
        '
        'LLBL_QuickStartEnglish
        '
        Me.LLBL_QuickStartEnglish.Text = "English"
        Me.LLBL_QuickStartEnglish.Location = New System.Drawing.Point(170, 150)
        Me.LLBL_QuickStartEnglish.Name = "LLBL_QuickStartEnglish"
        Me.LLBL_QuickStartEnglish.Size = New System.Drawing.Size(60, 18)
        Me.LLBL_QuickStartEnglish.TabIndex = 7
        '
        'LLBL_QuickStartSI
        '
        Me.LLBL_QuickStartSI.Text = "SI"
        Me.LLBL_QuickStartSI.Location = New System.Drawing.Point(234, 150)
        Me.LLBL_QuickStartSI.Name = "LLBL_QuickStartSI"
        Me.LLBL_QuickStartSI.Size = New System.Drawing.Size(40, 18)
        Me.LLBL_QuickStartSI.TabIndex = 8
        '
        'LBL_QSVideo
        '
        Me.LBL_QSVideo.Location = New System.Drawing.Point(16, 172)
        Me.LBL_QSVideo.Name = "LBL_QSVideo"
        Me.LBL_QSVideo.Size = New System.Drawing.Size(150, 18)
        Me.LBL_QSVideo.TabIndex = 9
        '
        'LLBL_QSVideoEnglish
        '
        Me.LLBL_QSVideoEnglish.Text = "English"
        Me.LLBL_QSVideoEnglish.Location = New System.Drawing.Point(170, 172)
        Me.LLBL_QSVideoEnglish.Name = "LLBL_QSVideoEnglish"
        Me.LLBL_QSVideoEnglish.Size = New System.Drawing.Size(60, 18)
        Me.LLBL_QSVideoEnglish.TabIndex = 10
        '
        'LLBL_QSVideoSI
        '
        Me.LLBL_QSVideoSI.Text = "SI"
        Me.LLBL_QSVideoSI.Location = New System.Drawing.Point(234, 172)
        Me.LLBL_QSVideoSI.Name = "LLBL_QSVideoSI"
        Me.LLBL_QSVideoSI.Size = New System.Drawing.Size(40, 18)
        Me.LLBL_QSVideoSI.TabIndex = 11
        '
        'LBL_HelpFilesHeader
        '
        Me.LBL_HelpFilesHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.LBL_HelpFilesHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_HelpFilesHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_HelpFilesHeader.Location = New System.Drawing.Point(0, 200)
        Me.LBL_HelpFilesHeader.Name = "LBL_HelpFilesHeader"
        Me.LBL_HelpFilesHeader.Size = New System.Drawing.Size(300, 20)
        Me.LBL_HelpFilesHeader.TabIndex = 12
        '
        'LBL_OpenHelpFile
        '
        Me.LBL_OpenHelpFile.Location = New System.Drawing.Point(16, 224)
        Me.LBL_OpenHelpFile.Name = "LBL_OpenHelpFile"
        Me.LBL_OpenHelpFile.Size = New System.Drawing.Size(150, 18)
        Me.LBL_OpenHelpFile.TabIndex = 13
        '
        'LLBL_AppHelpFileEng
        '
        Me.LLBL_AppHelpFileEng.Text = "English"
        Me.LLBL_AppHelpFileEng.Location = New System.Drawing.Point(170, 224)
        Me.LLBL_AppHelpFileEng.Name = "LLBL_AppHelpFileEng"
        Me.LLBL_AppHelpFileEng.Size = New System.Drawing.Size(60, 18)
        Me.LLBL_AppHelpFileEng.TabIndex = 14
        '
        'LBL_OpenExampleHelpFile
        '
        Me.LBL_OpenExampleHelpFile.Location = New System.Drawing.Point(16, 246)
        Me.LBL_OpenExampleHelpFile.Name = "LBL_OpenExampleHelpFile"
        Me.LBL_OpenExampleHelpFile.Size = New System.Drawing.Size(270, 18)
        Me.LBL_OpenExampleHelpFile.TabIndex = 15
        '
        'LLBL_ExampleHelpEnglish
        '
        Me.LLBL_ExampleHelpEnglish.Text = "English"
        Me.LLBL_ExampleHelpEnglish.Location = New System.Drawing.Point(16, 266)
        Me.LLBL_ExampleHelpEnglish.Name = "LLBL_ExampleHelpEnglish"
        Me.LLBL_ExampleHelpEnglish.Size = New System.Drawing.Size(60, 18)
        Me.LLBL_ExampleHelpEnglish.TabIndex = 16
        '
        'LBL_ExampleHelpSI
        '
        Me.LBL_ExampleHelpSI.Text = "SI"
        Me.LBL_ExampleHelpSI.Location = New System.Drawing.Point(80, 266)
        Me.LBL_ExampleHelpSI.Name = "LBL_ExampleHelpSI"
        Me.LBL_ExampleHelpSI.Size = New System.Drawing.Size(40, 18)
        Me.LBL_ExampleHelpSI.TabIndex = 17
        '
        'LBL_VideoHeader
        '
        Me.LBL_VideoHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.LBL_VideoHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_VideoHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_VideoHeader.Location = New System.Drawing.Point(0, 294)
        Me.LBL_VideoHeader.Name = "LBL_VideoHeader"
        Me.LBL_VideoHeader.Size = New System.Drawing.Size(300, 20)
        Me.LBL_VideoHeader.TabIndex = 18
        '
        'LLBL_OnlineTutorials
        '
        Me.LLBL_OnlineTutorials.Location = New System.Drawing.Point(16, 318)
        Me.LLBL_OnlineTutorials.Name = "LLBL_OnlineTutorials"
        Me.LLBL_OnlineTutorials.Size = New System.Drawing.Size(270, 36)
        Me.LLBL_OnlineTutorials.TabIndex = 19
        '
        'PNL_ModelingPrefContainer
        '
        Me.PNL_ModelingPrefContainer.Controls.AddRange(New System.Windows.Forms.Control() {Me.PNL_ModelingPrefPanelBanner, Me.PNL_ModelingPref})
        Me.PNL_ModelingPrefContainer.Visible = False
        Me.PNL_ModelingPrefContainer.Location = New System.Drawing.Point(342, 17)
        Me.PNL_ModelingPrefContainer.Name = "PNL_ModelingPrefContainer"
        Me.PNL_ModelingPrefContainer.Size = New System.Drawing.Size(680, 540)
        Me.PNL_ModelingPrefContainer.TabIndex = 4
        '
        'PNL_ModelingPrefPanelBanner
        '
        Me.PNL_ModelingPrefPanelBanner.Location = New System.Drawing.Point(0, 0)
        Me.PNL_ModelingPrefPanelBanner.Name = "PNL_ModelingPrefPanelBanner"
        Me.PNL_ModelingPrefPanelBanner.Size = New System.Drawing.Size(680, 26)
        Me.PNL_ModelingPrefPanelBanner.TabIndex = 0
        '
        'PNL_ModelingPref
        '
        Me.PNL_ModelingPref.Controls.AddRange(New System.Windows.Forms.Control() {Me.NavBarControl1, Me.LBL_SettingsAppConfig, Me.BTN_RememberPreferences, Me.BTN_Discard})
        Me.PNL_ModelingPref.Location = New System.Drawing.Point(0, 26)
        Me.PNL_ModelingPref.Name = "PNL_ModelingPref"
        Me.PNL_ModelingPref.Size = New System.Drawing.Size(680, 514)
        Me.PNL_ModelingPref.TabIndex = 1
        '
        'NavBarControl1
        '
        Me.NavBarControl1.Location = New System.Drawing.Point(0, 0)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.Size = New System.Drawing.Size(680, 426)
        Me.NavBarControl1.TabIndex = 0
        '
        'LBL_SettingsAppConfig
        '
        Me.LBL_SettingsAppConfig.Location = New System.Drawing.Point(10, 432)
        Me.LBL_SettingsAppConfig.Name = "LBL_SettingsAppConfig"
        Me.LBL_SettingsAppConfig.Size = New System.Drawing.Size(660, 18)
        Me.LBL_SettingsAppConfig.TabIndex = 1
        '
        'BTN_RememberPreferences
        '
        Me.BTN_RememberPreferences.Location = New System.Drawing.Point(240, 460)
        Me.BTN_RememberPreferences.Name = "BTN_RememberPreferences"
        Me.BTN_RememberPreferences.Size = New System.Drawing.Size(230, 30)
        Me.BTN_RememberPreferences.TabIndex = 2
        '
        'BTN_Discard
        '
        Me.BTN_Discard.Location = New System.Drawing.Point(480, 460)
        Me.BTN_Discard.Name = "BTN_Discard"
        Me.BTN_Discard.Size = New System.Drawing.Size(180, 30)
        Me.BTN_Discard.TabIndex = 3
        '
        'NavBarGroupUnits
        '
        Me.NavBarGroupUnits.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_UnitSystem, Me.FRM_UnitFilter, Me.FRM_UnitIndustry, Me.CHK_UpdateOutputControl, Me.BTN_ShowSampleUnit, Me.PNL_SampleUnits})
        Me.NavBarGroupUnits.Name = "NavBarGroupUnits"
        Me.NavBarGroupUnits.Size = New System.Drawing.Size(680, 262)
        '
        'FRM_UnitSystem
        '
        Me.FRM_UnitSystem.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_UnitSystem_US, Me.OPT_UnitSystem_Metric, Me.OPT_UnitSystem_BothUS, Me.OPT_UnitSystem_BothMetric})
        Me.FRM_UnitSystem.Location = New System.Drawing.Point(8, 4)
        Me.FRM_UnitSystem.Name = "FRM_UnitSystem"
        Me.FRM_UnitSystem.Size = New System.Drawing.Size(220, 150)
        Me.FRM_UnitSystem.TabIndex = 0
        '
        'OPT_UnitSystem_US
        '
        Me.OPT_UnitSystem_US.Location = New System.Drawing.Point(10, 20)
        Me.OPT_UnitSystem_US.Name = "OPT_UnitSystem_US"
        Me.OPT_UnitSystem_US.Size = New System.Drawing.Size(200, 20)
        Me.OPT_UnitSystem_US.TabIndex = 0
        '
        'OPT_UnitSystem_Metric
        '
        Me.OPT_UnitSystem_Metric.Location = New System.Drawing.Point(10, 44)
        Me.OPT_UnitSystem_Metric.Name = "OPT_UnitSystem_Metric"
        Me.OPT_UnitSystem_Metric.Size = New System.Drawing.Size(200, 20)
        Me.OPT_UnitSystem_Metric.TabIndex = 1
        '
        'OPT_UnitSystem_BothUS
        '
        Me.OPT_UnitSystem_BothUS.Location = New System.Drawing.Point(10, 68)
        Me.OPT_UnitSystem_BothUS.Name = "OPT_UnitSystem_BothUS"
        Me.OPT_UnitSystem_BothUS.Size = New System.Drawing.Size(200, 20)
        Me.OPT_UnitSystem_BothUS.TabIndex = 2
        '
        'OPT_UnitSystem_BothMetric
        '
        Me.OPT_UnitSystem_BothMetric.Location = New System.Drawing.Point(10, 92)
        Me.OPT_UnitSystem_BothMetric.Name = "OPT_UnitSystem_BothMetric"
        Me.OPT_UnitSystem_BothMetric.Size = New System.Drawing.Size(200, 20)
        Me.OPT_UnitSystem_BothMetric.TabIndex = 3
        '
        'FRM_UnitFilter
        '
        Me.FRM_UnitFilter.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_UnitsAll, Me.OPT_UnitsCommon, Me.OPT_UnitsCommonPlusIndustry})
        Me.FRM_UnitFilter.Location = New System.Drawing.Point(236, 4)
        Me.FRM_UnitFilter.Name = "FRM_UnitFilter"
        Me.FRM_UnitFilter.Size = New System.Drawing.Size(430, 80)
        Me.FRM_UnitFilter.TabIndex = 1
        '
        'OPT_UnitsAll
        '
        Me.OPT_UnitsAll.Location = New System.Drawing.Point(10, 20)
        Me.OPT_UnitsAll.Name = "OPT_UnitsAll"
        Me.OPT_UnitsAll.Size = New System.Drawing.Size(130, 20)
        Me.OPT_UnitsAll.TabIndex = 0
        '
        'OPT_UnitsCommon
        '
        Me.OPT_UnitsCommon.Location = New System.Drawing.Point(150, 20)
        Me.OPT_UnitsCommon.Name = "OPT_UnitsCommon"
        Me.OPT_UnitsCommon.Size = New System.Drawing.Size(130, 20)
        Me.OPT_UnitsCommon.TabIndex = 1
        '
        'OPT_UnitsCommonPlusIndustry
        '
        Me.OPT_UnitsCommonPlusIndustry.Location = New System.Drawing.Point(10, 46)
        Me.OPT_UnitsCommonPlusIndustry.Name = "OPT_UnitsCommonPlusIndustry"
        Me.OPT_UnitsCommonPlusIndustry.Size = New System.Drawing.Size(300, 20)
        Me.OPT_UnitsCommonPlusIndustry.TabIndex = 2
        '
        'FRM_UnitIndustry
        '
        Me.FRM_UnitIndustry.Controls.AddRange(New System.Windows.Forms.Control() {Me.CHK_UnitsPetroleum, Me.CHK_UnitsPipeline, Me.CHK_UnitsCivil, Me.CHK_UnitsDucting, Me.CHK_UnitsSlurry, Me.CHK_UnitCompressedAir})
        Me.FRM_UnitIndustry.Location = New System.Drawing.Point(236, 88)
        Me.FRM_UnitIndustry.Name = "FRM_UnitIndustry"
        Me.FRM_UnitIndustry.Size = New System.Drawing.Size(430, 96)
        Me.FRM_UnitIndustry.TabIndex = 2
        '
        'CHK_UnitsPetroleum
        '
        Me.CHK_UnitsPetroleum.Location = New System.Drawing.Point(10, 20)
        Me.CHK_UnitsPetroleum.Name = "CHK_UnitsPetroleum"
        Me.CHK_UnitsPetroleum.Size = New System.Drawing.Size(135, 20)
        Me.CHK_UnitsPetroleum.TabIndex = 0
        '
        'CHK_UnitsPipeline
        '
        Me.CHK_UnitsPipeline.Location = New System.Drawing.Point(150, 20)
        Me.CHK_UnitsPipeline.Name = "CHK_UnitsPipeline"
        Me.CHK_UnitsPipeline.Size = New System.Drawing.Size(135, 20)
        Me.CHK_UnitsPipeline.TabIndex = 1
        '
        'CHK_UnitsCivil
        '
        Me.CHK_UnitsCivil.Location = New System.Drawing.Point(290, 20)
        Me.CHK_UnitsCivil.Name = "CHK_UnitsCivil"
        Me.CHK_UnitsCivil.Size = New System.Drawing.Size(135, 20)
        Me.CHK_UnitsCivil.TabIndex = 2
        '
        'CHK_UnitsDucting
        '
        Me.CHK_UnitsDucting.Location = New System.Drawing.Point(10, 46)
        Me.CHK_UnitsDucting.Name = "CHK_UnitsDucting"
        Me.CHK_UnitsDucting.Size = New System.Drawing.Size(135, 20)
        Me.CHK_UnitsDucting.TabIndex = 3
        '
        'CHK_UnitsSlurry
        '
        Me.CHK_UnitsSlurry.Location = New System.Drawing.Point(150, 46)
        Me.CHK_UnitsSlurry.Name = "CHK_UnitsSlurry"
        Me.CHK_UnitsSlurry.Size = New System.Drawing.Size(135, 20)
        Me.CHK_UnitsSlurry.TabIndex = 4
        '
        'CHK_UnitCompressedAir
        '
        Me.CHK_UnitCompressedAir.Location = New System.Drawing.Point(290, 46)
        Me.CHK_UnitCompressedAir.Name = "CHK_UnitCompressedAir"
        Me.CHK_UnitCompressedAir.Size = New System.Drawing.Size(135, 20)
        Me.CHK_UnitCompressedAir.TabIndex = 5
        '
        'CHK_UpdateOutputControl
        '
        Me.CHK_UpdateOutputControl.Location = New System.Drawing.Point(8, 190)
        Me.CHK_UpdateOutputControl.Name = "CHK_UpdateOutputControl"
        Me.CHK_UpdateOutputControl.Size = New System.Drawing.Size(400, 20)
        Me.CHK_UpdateOutputControl.TabIndex = 3
        '
        'BTN_ShowSampleUnit
        '
        Me.BTN_ShowSampleUnit.Appearance = System.Windows.Forms.Appearance.Button
        Me.BTN_ShowSampleUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BTN_ShowSampleUnit.Location = New System.Drawing.Point(8, 228)
        Me.BTN_ShowSampleUnit.Name = "BTN_ShowSampleUnit"
        Me.BTN_ShowSampleUnit.Size = New System.Drawing.Size(220, 26)
        Me.BTN_ShowSampleUnit.TabIndex = 4
        '
        'PNL_SampleUnits
        '
        Me.PNL_SampleUnits.Controls.AddRange(New System.Windows.Forms.Control() {Me.BTN_CloseUnitTreeView, Me.TVW_SampleUnits})
        Me.PNL_SampleUnits.Visible = False
        Me.PNL_SampleUnits.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_SampleUnits.Location = New System.Drawing.Point(8, 4)
        Me.PNL_SampleUnits.Name = "PNL_SampleUnits"
        Me.PNL_SampleUnits.Size = New System.Drawing.Size(658, 217)
        Me.PNL_SampleUnits.TabIndex = 5
        '
        'BTN_CloseUnitTreeView
        '
        Me.BTN_CloseUnitTreeView.Text = "Close"
        Me.BTN_CloseUnitTreeView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_CloseUnitTreeView.Location = New System.Drawing.Point(576, 188)
        Me.BTN_CloseUnitTreeView.Name = "BTN_CloseUnitTreeView"
        Me.BTN_CloseUnitTreeView.Size = New System.Drawing.Size(76, 24)
        Me.BTN_CloseUnitTreeView.TabIndex = 0
        '
        'TVW_SampleUnits
        '
        Me.TVW_SampleUnits.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.TVW_SampleUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TVW_SampleUnits.Location = New System.Drawing.Point(0, 0)
        Me.TVW_SampleUnits.Name = "TVW_SampleUnits"
        Me.TVW_SampleUnits.Size = New System.Drawing.Size(656, 184)
        Me.TVW_SampleUnits.TabIndex = 1
        '
        'NavBarGroupLanguage
        '
        Me.NavBarGroupLanguage.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_OutputLanguage, Me.LST_Lanquage})
        Me.NavBarGroupLanguage.Name = "NavBarGroupLanguage"
        Me.NavBarGroupLanguage.Size = New System.Drawing.Size(680, 120)
        '
        'LBL_OutputLanguage
        '
        Me.LBL_OutputLanguage.Location = New System.Drawing.Point(8, 4)
        Me.LBL_OutputLanguage.Name = "LBL_OutputLanguage"
        Me.LBL_OutputLanguage.Size = New System.Drawing.Size(660, 18)
        Me.LBL_OutputLanguage.TabIndex = 0
        '
        'LST_Lanquage
        '
        Me.LST_Lanquage.Location = New System.Drawing.Point(8, 26)
        Me.LST_Lanquage.Name = "LST_Lanquage"
        Me.LST_Lanquage.Size = New System.Drawing.Size(300, 82)
        Me.LST_Lanquage.TabIndex = 1
        '
        'NavBarGroupWorkspace
        '
        Me.NavBarGroupWorkspace.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_PipeDrawingMode, Me.CHK_ShowGrid})
        Me.NavBarGroupWorkspace.Name = "NavBarGroupWorkspace"
        Me.NavBarGroupWorkspace.Size = New System.Drawing.Size(680, 84)
        '
        'FRM_PipeDrawingMode
        '
        Me.FRM_PipeDrawingMode.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_DrawMode2D, Me.OPT_DrawModeIsometric})
        Me.FRM_PipeDrawingMode.Location = New System.Drawing.Point(8, 4)
        Me.FRM_PipeDrawingMode.Name = "FRM_PipeDrawingMode"
        Me.FRM_PipeDrawingMode.Size = New System.Drawing.Size(300, 72)
        Me.FRM_PipeDrawingMode.TabIndex = 0
        '
        'OPT_DrawMode2D
        '
        Me.OPT_DrawMode2D.Location = New System.Drawing.Point(10, 20)
        Me.OPT_DrawMode2D.Name = "OPT_DrawMode2D"
        Me.OPT_DrawMode2D.Size = New System.Drawing.Size(200, 20)
        Me.OPT_DrawMode2D.TabIndex = 0
        '
        'OPT_DrawModeIsometric
        '
        Me.OPT_DrawModeIsometric.Location = New System.Drawing.Point(10, 44)
        Me.OPT_DrawModeIsometric.Name = "OPT_DrawModeIsometric"
        Me.OPT_DrawModeIsometric.Size = New System.Drawing.Size(200, 20)
        Me.OPT_DrawModeIsometric.TabIndex = 1
        '
        'CHK_ShowGrid
        '
        Me.CHK_ShowGrid.Location = New System.Drawing.Point(324, 24)
        Me.CHK_ShowGrid.Name = "CHK_ShowGrid"
        Me.CHK_ShowGrid.Size = New System.Drawing.Size(200, 20)
        Me.CHK_ShowGrid.TabIndex = 1
        '
        'NavBarGroupPipeMaterial
        '
        Me.NavBarGroupPipeMaterial.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_DefaultMaterial, Me.LST_DefaultMaterial, Me.LBL_PipeMatNote})
        Me.NavBarGroupPipeMaterial.Name = "NavBarGroupPipeMaterial"
        Me.NavBarGroupPipeMaterial.Size = New System.Drawing.Size(680, 150)
        '
        'LBL_DefaultMaterial
        '
        Me.LBL_DefaultMaterial.Location = New System.Drawing.Point(8, 4)
        Me.LBL_DefaultMaterial.Name = "LBL_DefaultMaterial"
        Me.LBL_DefaultMaterial.Size = New System.Drawing.Size(400, 18)
        Me.LBL_DefaultMaterial.TabIndex = 0
        '
        'LST_DefaultMaterial
        '
        Me.LST_DefaultMaterial.Location = New System.Drawing.Point(8, 26)
        Me.LST_DefaultMaterial.Name = "LST_DefaultMaterial"
        Me.LST_DefaultMaterial.Size = New System.Drawing.Size(300, 95)
        Me.LST_DefaultMaterial.TabIndex = 1
        '
        'LBL_PipeMatNote
        '
        Me.LBL_PipeMatNote.Location = New System.Drawing.Point(8, 126)
        Me.LBL_PipeMatNote.Name = "LBL_PipeMatNote"
        Me.LBL_PipeMatNote.Size = New System.Drawing.Size(660, 18)
        Me.LBL_PipeMatNote.TabIndex = 2
        '
        'NavBarGroupNFPA
        '
        Me.NavBarGroupNFPA.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_EnableNFPA})
        Me.NavBarGroupNFPA.Name = "NavBarGroupNFPA"
        Me.NavBarGroupNFPA.Size = New System.Drawing.Size(680, 200)
        '
        'FRM_EnableNFPA
        '
        Me.FRM_EnableNFPA.Controls.AddRange(New System.Windows.Forms.Control() {Me.FRM_Configuration, Me.FRM_InitialValues})
        Me.FRM_EnableNFPA.Location = New System.Drawing.Point(8, 4)
        Me.FRM_EnableNFPA.Name = "FRM_EnableNFPA"
        Me.FRM_EnableNFPA.Size = New System.Drawing.Size(660, 187)
        Me.FRM_EnableNFPA.TabIndex = 0
        '
        'FRM_Configuration
        '
        Me.FRM_Configuration.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_QuickEasy, Me.OPT_Exhaustive})
        Me.FRM_Configuration.Location = New System.Drawing.Point(10, 24)
        Me.FRM_Configuration.Name = "FRM_Configuration"
        Me.FRM_Configuration.Size = New System.Drawing.Size(300, 72)
        Me.FRM_Configuration.TabIndex = 0
        '
        'OPT_QuickEasy
        '
        Me.OPT_QuickEasy.Location = New System.Drawing.Point(10, 20)
        Me.OPT_QuickEasy.Name = "OPT_QuickEasy"
        Me.OPT_QuickEasy.Size = New System.Drawing.Size(200, 20)
        Me.OPT_QuickEasy.TabIndex = 0
        '
        'OPT_Exhaustive
        '
        Me.OPT_Exhaustive.Location = New System.Drawing.Point(10, 44)
        Me.OPT_Exhaustive.Name = "OPT_Exhaustive"
        Me.OPT_Exhaustive.Size = New System.Drawing.Size(200, 20)
        Me.OPT_Exhaustive.TabIndex = 1
        '
        'FRM_InitialValues
        '
        Me.FRM_InitialValues.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_HWValue, Me.TXT_HWValue, Me.LBL_AbmientPressure, Me.TXT_AmbientPressure, Me.CMB_AmbientPressureUnits})
        Me.FRM_InitialValues.Location = New System.Drawing.Point(10, 102)
        Me.FRM_InitialValues.Name = "FRM_InitialValues"
        Me.FRM_InitialValues.Size = New System.Drawing.Size(420, 74)
        Me.FRM_InitialValues.TabIndex = 1
        '
        'LBL_HWValue
        '
        Me.LBL_HWValue.Location = New System.Drawing.Point(10, 23)
        Me.LBL_HWValue.Name = "LBL_HWValue"
        Me.LBL_HWValue.Size = New System.Drawing.Size(160, 18)
        Me.LBL_HWValue.TabIndex = 0
        '
        'TXT_HWValue
        '
        Me.TXT_HWValue.Location = New System.Drawing.Point(174, 20)
        Me.TXT_HWValue.Name = "TXT_HWValue"
        Me.TXT_HWValue.Size = New System.Drawing.Size(80, 20)
        Me.TXT_HWValue.TabIndex = 1
        '
        'LBL_AbmientPressure
        '
        Me.LBL_AbmientPressure.Location = New System.Drawing.Point(10, 47)
        Me.LBL_AbmientPressure.Name = "LBL_AbmientPressure"
        Me.LBL_AbmientPressure.Size = New System.Drawing.Size(160, 18)
        Me.LBL_AbmientPressure.TabIndex = 2
        '
        'TXT_AmbientPressure
        '
        Me.TXT_AmbientPressure.Location = New System.Drawing.Point(174, 44)
        Me.TXT_AmbientPressure.Name = "TXT_AmbientPressure"
        Me.TXT_AmbientPressure.Size = New System.Drawing.Size(80, 20)
        Me.TXT_AmbientPressure.TabIndex = 3
        '
        'CMB_AmbientPressureUnits
        '
        Me.CMB_AmbientPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_AmbientPressureUnits.Location = New System.Drawing.Point(260, 44)
        Me.CMB_AmbientPressureUnits.Name = "CMB_AmbientPressureUnits"
        Me.CMB_AmbientPressureUnits.Size = New System.Drawing.Size(120, 21)
        Me.CMB_AmbientPressureUnits.TabIndex = 4
        '
        'PNL_Actions
        '
        Me.PNL_Actions.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox1, Me.LBL_VerAndDate, Me.LBL_StudentVersion, Me.CHK_DontShowAgain, Me.BTN_GoToWorkspace, Me.pnlAlert})
        Me.PNL_Actions.Location = New System.Drawing.Point(0, 566)
        Me.PNL_Actions.Name = "PNL_Actions"
        Me.PNL_Actions.Size = New System.Drawing.Size(1040, 94)
        Me.PNL_Actions.TabIndex = 5
        '
        'PictureBox1
        '
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.Location = New System.Drawing.Point(18, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(280, 48)
        Me.PictureBox1.TabIndex = 0
        '
        'LBL_VerAndDate
        '
        Me.LBL_VerAndDate.Location = New System.Drawing.Point(18, 62)
        Me.LBL_VerAndDate.Name = "LBL_VerAndDate"
        Me.LBL_VerAndDate.Size = New System.Drawing.Size(280, 18)
        Me.LBL_VerAndDate.TabIndex = 1
        '
        'LBL_StudentVersion
        '
        Me.LBL_StudentVersion.ForeColor = System.Drawing.Color.Firebrick
        Me.LBL_StudentVersion.Location = New System.Drawing.Point(309, 62)
        Me.LBL_StudentVersion.Name = "LBL_StudentVersion"
        Me.LBL_StudentVersion.Size = New System.Drawing.Size(240, 18)
        Me.LBL_StudentVersion.TabIndex = 2
        '
        'CHK_DontShowAgain
        '
        Me.CHK_DontShowAgain.Location = New System.Drawing.Point(720, 50)
        Me.CHK_DontShowAgain.Name = "CHK_DontShowAgain"
        Me.CHK_DontShowAgain.Size = New System.Drawing.Size(300, 20)
        Me.CHK_DontShowAgain.TabIndex = 3
        '
        'BTN_GoToWorkspace
        '
        Me.BTN_GoToWorkspace.Location = New System.Drawing.Point(820, 14)
        Me.BTN_GoToWorkspace.Name = "BTN_GoToWorkspace"
        Me.BTN_GoToWorkspace.Size = New System.Drawing.Size(200, 30)
        Me.BTN_GoToWorkspace.TabIndex = 4
        '
        'pnlAlert
        '
        Me.pnlAlert.Controls.AddRange(New System.Windows.Forms.Control() {Me.picAlert, Me.lblAlertTitle, Me.lblAlertText, Me.lnkAlert})
        Me.pnlAlert.BackColor = System.Drawing.Color.LightYellow
        Me.pnlAlert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAlert.Location = New System.Drawing.Point(309, 6)
        Me.pnlAlert.Name = "pnlAlert"
        Me.pnlAlert.Size = New System.Drawing.Size(400, 50)
        Me.pnlAlert.TabIndex = 5
        '
        'picAlert
        '
        Me.picAlert.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picAlert.Location = New System.Drawing.Point(4, 9)
        Me.picAlert.Name = "picAlert"
        Me.picAlert.Size = New System.Drawing.Size(32, 32)
        Me.picAlert.TabIndex = 0
        '
        'lblAlertTitle
        '
        Me.lblAlertTitle.Text = "New Module: ANS"
        Me.lblAlertTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAlertTitle.Location = New System.Drawing.Point(40, 3)
        Me.lblAlertTitle.Name = "lblAlertTitle"
        Me.lblAlertTitle.Size = New System.Drawing.Size(250, 16)
        Me.lblAlertTitle.TabIndex = 1
        '
        'lblAlertText
        '
        Me.lblAlertText.Text = "Automated Network Sizing is available."
        Me.lblAlertText.Location = New System.Drawing.Point(40, 20)
        Me.lblAlertText.Name = "lblAlertText"
        Me.lblAlertText.Size = New System.Drawing.Size(280, 26)
        Me.lblAlertText.TabIndex = 2
        '
        'lnkAlert
        '
        Me.lnkAlert.Text = "Learn more"
        Me.lnkAlert.Location = New System.Drawing.Point(320, 20)
        Me.lnkAlert.Name = "lnkAlert"
        Me.lnkAlert.Size = New System.Drawing.Size(76, 16)
        Me.lnkAlert.TabIndex = 3
        '
        'NavBarUnits
        '
        Me.NavBarUnits.ControlContainer = Me.NavBarGroupUnits
        '
        'NavBarLanguage
        '
        Me.NavBarLanguage.ControlContainer = Me.NavBarGroupLanguage
        '
        'NavBarWorkspace
        '
        Me.NavBarWorkspace.ControlContainer = Me.NavBarGroupWorkspace
        '
        'NavBarPipeMaterial
        '
        Me.NavBarPipeMaterial.ControlContainer = Me.NavBarGroupPipeMaterial
        '
        'NavBarNFPA
        '
        Me.NavBarNFPA.ControlContainer = Me.NavBarGroupNFPA
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarUnits, Me.NavBarLanguage, Me.NavBarWorkspace, Me.NavBarPipeMaterial, Me.NavBarNFPA})
        '
        'StartupControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1040, 660)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PNL_ModelingPrefContainer, Me.PNL_Banner, Me.PNL_OpenModelContainer, Me.PNL_FastTrackContainer, Me.PNL_GettingStartedContainer, Me.PNL_Actions})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StartupControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
