<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPViewMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MNU_Main = New System.Windows.Forms.MenuStrip()
        Me.MNU_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_File_Open = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_File_Save = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_File_SaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEP_File1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MNU_File_PrintSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_File_PrintFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_File_Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_File_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEP_File2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MNU_File_ExportOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_File_SaveOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_File_SaveOutputAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEP_File3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MNU_File_Recent0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_File_Recent1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_File_Recent2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_File_Recent3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEP_File4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MNU_File_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Calculate = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Tools = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Tools_UnitPrefs = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Tools_OutputControl = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Tools_Graph = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Help_Contents = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Help_Support = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Help_Order = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Help_LatestRelease = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Help_HomePage = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Help_MailToSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_Help_SystemInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEP_Help1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MNU_Help_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.CM_MenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CM_MenuStrip_ClearRecentFluids = New System.Windows.Forms.ToolStripMenuItem()
        Me.GBX_Fluid = New System.Windows.Forms.GroupBox()
        Me.TVW_ProjectFluids = New System.Windows.Forms.TreeView()
        Me.BTN_SelectFluid = New System.Windows.Forms.Button()
        Me.BTN_CreateMixture = New System.Windows.Forms.Button()
        Me.BTN_RemoveFluid = New System.Windows.Forms.Button()
        Me.LBL_RecentFluids = New System.Windows.Forms.Label()
        Me.CMB_RecentFluids = New System.Windows.Forms.ComboBox()
        Me.LBL_Alias = New System.Windows.Forms.Label()
        Me.TXT_Alias = New System.Windows.Forms.TextBox()
        Me.BTN_SetAlias = New System.Windows.Forms.Button()
        Me.BTN_ResetAlias = New System.Windows.Forms.Button()
        Me.LBL_WidthTester = New System.Windows.Forms.Label()
        Me.GBX_Input = New System.Windows.Forms.GroupBox()
        Me.OPT_InputMode_Single = New System.Windows.Forms.RadioButton()
        Me.OPT_InputMode_TwoPoints = New System.Windows.Forms.RadioButton()
        Me.OPT_InputMode_Range = New System.Windows.Forms.RadioButton()
        Me.LBL_Value1 = New System.Windows.Forms.Label()
        Me.LBL_Value2 = New System.Windows.Forms.Label()
        Me.LBL_Inc = New System.Windows.Forms.Label()
        Me.LBL_Property1 = New System.Windows.Forms.Label()
        Me.CMB_Property1 = New CodeBase.AFTComboBox()
        Me.CMB_Property1Units = New CodeBase.AFTComboBox()
        Me.TXT_Property1Value1 = New System.Windows.Forms.TextBox()
        Me.TXT_Property1Value2 = New System.Windows.Forms.TextBox()
        Me.TXT_Property1Inc = New System.Windows.Forms.TextBox()
        Me.LBL_Property2 = New System.Windows.Forms.Label()
        Me.CMB_Property2 = New CodeBase.AFTComboBox()
        Me.CMB_Property2Units = New CodeBase.AFTComboBox()
        Me.TXT_Property2Value1 = New System.Windows.Forms.TextBox()
        Me.TXT_Property2Value2 = New System.Windows.Forms.TextBox()
        Me.TXT_Property2Inc = New System.Windows.Forms.TextBox()
        Me.BTN_Calculate = New System.Windows.Forms.Button()
        Me.BTN_Graph = New System.Windows.Forms.Button()
        Me.LBL_DemoInfo = New System.Windows.Forms.Label()
        Me.GRD_Output = New System.Windows.Forms.DataGridView()
        Me.MNU_Main.SuspendLayout()
        Me.CM_MenuStrip.SuspendLayout()
        Me.GBX_Fluid.SuspendLayout()
        Me.GBX_Input.SuspendLayout()
        CType(Me.GRD_Output, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MNU_Main
        '
        Me.MNU_Main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MNU_File, Me.MNU_Calculate, Me.MNU_Tools, Me.MNU_Help})
        Me.MNU_Main.Location = New System.Drawing.Point(0, 0)
        Me.MNU_Main.Name = "MNU_Main"
        Me.MNU_Main.Size = New System.Drawing.Size(894, 24)
        Me.MNU_Main.TabIndex = 0
        '
        'MNU_File
        '
        Me.MNU_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MNU_File_Open, Me.MNU_File_Save, Me.MNU_File_SaveAs, Me.SEP_File1, Me.MNU_File_PrintSetup, Me.MNU_File_PrintFont, Me.MNU_File_Print, Me.MNU_File_PrintPreview, Me.SEP_File2, Me.MNU_File_ExportOutput, Me.MNU_File_SaveOutput, Me.MNU_File_SaveOutputAs, Me.SEP_File3, Me.MNU_File_Recent0, Me.MNU_File_Recent1, Me.MNU_File_Recent2, Me.MNU_File_Recent3, Me.SEP_File4, Me.MNU_File_Exit})
        Me.MNU_File.Name = "MNU_File"
        Me.MNU_File.Text = "&File"
        Me.MNU_File_Open.Name = "MNU_File_Open"
        Me.MNU_File_Open.Text = "&Open..."
        Me.MNU_File_Save.Name = "MNU_File_Save"
        Me.MNU_File_Save.Text = "&Save"
        Me.MNU_File_SaveAs.Name = "MNU_File_SaveAs"
        Me.MNU_File_SaveAs.Text = "Save &As..."
        Me.SEP_File1.Name = "SEP_File1"
        Me.MNU_File_PrintSetup.Name = "MNU_File_PrintSetup"
        Me.MNU_File_PrintSetup.Text = "Print Se&tup..."
        Me.MNU_File_PrintFont.Name = "MNU_File_PrintFont"
        Me.MNU_File_PrintFont.Text = "Print &Font..."
        Me.MNU_File_Print.Name = "MNU_File_Print"
        Me.MNU_File_Print.Text = "&Print..."
        Me.MNU_File_PrintPreview.Name = "MNU_File_PrintPreview"
        Me.MNU_File_PrintPreview.Text = "Print Pre&view..."
        Me.SEP_File2.Name = "SEP_File2"
        Me.MNU_File_ExportOutput.Name = "MNU_File_ExportOutput"
        Me.MNU_File_ExportOutput.Text = "&Export Output..."
        Me.MNU_File_SaveOutput.Name = "MNU_File_SaveOutput"
        Me.MNU_File_SaveOutput.Text = "Save &Output"
        Me.MNU_File_SaveOutputAs.Name = "MNU_File_SaveOutputAs"
        Me.MNU_File_SaveOutputAs.Text = "Save Output A&s..."
        Me.SEP_File3.Name = "SEP_File3"
        Me.MNU_File_Recent0.Name = "MNU_File_Recent0"
        Me.MNU_File_Recent0.Text = ""
        Me.MNU_File_Recent0.Visible = False
        Me.MNU_File_Recent1.Name = "MNU_File_Recent1"
        Me.MNU_File_Recent1.Text = ""
        Me.MNU_File_Recent1.Visible = False
        Me.MNU_File_Recent2.Name = "MNU_File_Recent2"
        Me.MNU_File_Recent2.Text = ""
        Me.MNU_File_Recent2.Visible = False
        Me.MNU_File_Recent3.Name = "MNU_File_Recent3"
        Me.MNU_File_Recent3.Text = ""
        Me.MNU_File_Recent3.Visible = False
        Me.SEP_File4.Name = "SEP_File4"
        Me.MNU_File_Exit.Name = "MNU_File_Exit"
        Me.MNU_File_Exit.Text = "E&xit"
        '
        'MNU_Calculate
        '
        Me.MNU_Calculate.Name = "MNU_Calculate"
        Me.MNU_Calculate.Text = "&Calculate"
        '
        'MNU_Tools
        '
        Me.MNU_Tools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MNU_Tools_UnitPrefs, Me.MNU_Tools_OutputControl, Me.MNU_Tools_Graph})
        Me.MNU_Tools.Name = "MNU_Tools"
        Me.MNU_Tools.Text = "&Tools"
        Me.MNU_Tools_UnitPrefs.Name = "MNU_Tools_UnitPrefs"
        Me.MNU_Tools_UnitPrefs.Text = "&Unit Preferences..."
        Me.MNU_Tools_OutputControl.Name = "MNU_Tools_OutputControl"
        Me.MNU_Tools_OutputControl.Text = "&Output Control..."
        Me.MNU_Tools_Graph.Name = "MNU_Tools_Graph"
        Me.MNU_Tools_Graph.Text = "&Graph Results..."
        '
        'MNU_Help
        '
        Me.MNU_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MNU_Help_Contents, Me.MNU_Help_Support, Me.MNU_Help_Order, Me.MNU_Help_LatestRelease, Me.MNU_Help_HomePage, Me.MNU_Help_MailToSupport, Me.MNU_Help_SystemInfo, Me.SEP_Help1, Me.MNU_Help_About})
        Me.MNU_Help.Name = "MNU_Help"
        Me.MNU_Help.Text = "&Help"
        Me.MNU_Help_Contents.Name = "MNU_Help_Contents"
        Me.MNU_Help_Contents.Text = "&Contents"
        Me.MNU_Help_Support.Name = "MNU_Help_Support"
        Me.MNU_Help_Support.Text = "&Technical Support..."
        Me.MNU_Help_Order.Name = "MNU_Help_Order"
        Me.MNU_Help_Order.Text = "&Ordering Information..."
        Me.MNU_Help_LatestRelease.Name = "MNU_Help_LatestRelease"
        Me.MNU_Help_LatestRelease.Text = "&Latest Release"
        Me.MNU_Help_HomePage.Name = "MNU_Help_HomePage"
        Me.MNU_Help_HomePage.Text = "&Home Page"
        Me.MNU_Help_MailToSupport.Name = "MNU_Help_MailToSupport"
        Me.MNU_Help_MailToSupport.Text = "&E-mail Support"
        Me.MNU_Help_SystemInfo.Name = "MNU_Help_SystemInfo"
        Me.MNU_Help_SystemInfo.Text = "&System Information"
        Me.SEP_Help1.Name = "SEP_Help1"
        Me.MNU_Help_About.Name = "MNU_Help_About"
        Me.MNU_Help_About.Text = "&About..."
        '
        'CM_MenuStrip
        '
        Me.CM_MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CM_MenuStrip_ClearRecentFluids})
        Me.CM_MenuStrip.Name = "CM_MenuStrip"
        Me.CM_MenuStrip_ClearRecentFluids.Name = "CM_MenuStrip_ClearRecentFluids"
        Me.CM_MenuStrip_ClearRecentFluids.Text = "Clear Recent Fluids"
        Me.CM_MenuStrip_ClearRecentFluids.Enabled = False
        '
        'GBX_Fluid
        '
        Me.GBX_Fluid.Controls.AddRange(New System.Windows.Forms.Control() {Me.TVW_ProjectFluids, Me.BTN_SelectFluid, Me.BTN_CreateMixture, Me.BTN_RemoveFluid, Me.LBL_RecentFluids, Me.CMB_RecentFluids, Me.LBL_Alias, Me.TXT_Alias, Me.BTN_SetAlias, Me.BTN_ResetAlias, Me.LBL_WidthTester})
        Me.GBX_Fluid.Text = "Fluid"
        Me.GBX_Fluid.Location = New System.Drawing.Point(8, 30)
        Me.GBX_Fluid.Size = New System.Drawing.Size(330, 262)
        Me.GBX_Fluid.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.GBX_Fluid.Name = "GBX_Fluid"
        Me.GBX_Fluid.TabIndex = 1
        '
        'TVW_ProjectFluids
        '
        Me.TVW_ProjectFluids.Location = New System.Drawing.Point(8, 20)
        Me.TVW_ProjectFluids.Size = New System.Drawing.Size(314, 100)
        Me.TVW_ProjectFluids.HideSelection = False
        Me.TVW_ProjectFluids.Name = "TVW_ProjectFluids"
        Me.TVW_ProjectFluids.TabIndex = 2
        '
        'BTN_SelectFluid
        '
        Me.BTN_SelectFluid.Text = "Select &Fluid..."
        Me.BTN_SelectFluid.Location = New System.Drawing.Point(8, 126)
        Me.BTN_SelectFluid.Size = New System.Drawing.Size(100, 24)
        Me.BTN_SelectFluid.Name = "BTN_SelectFluid"
        Me.BTN_SelectFluid.TabIndex = 3
        '
        'BTN_CreateMixture
        '
        Me.BTN_CreateMixture.Text = "&Mixture..."
        Me.BTN_CreateMixture.Location = New System.Drawing.Point(114, 126)
        Me.BTN_CreateMixture.Size = New System.Drawing.Size(100, 24)
        Me.BTN_CreateMixture.Name = "BTN_CreateMixture"
        Me.BTN_CreateMixture.TabIndex = 4
        '
        'BTN_RemoveFluid
        '
        Me.BTN_RemoveFluid.Text = "&Remove"
        Me.BTN_RemoveFluid.Location = New System.Drawing.Point(220, 126)
        Me.BTN_RemoveFluid.Size = New System.Drawing.Size(102, 24)
        Me.BTN_RemoveFluid.Name = "BTN_RemoveFluid"
        Me.BTN_RemoveFluid.TabIndex = 5
        '
        'LBL_RecentFluids
        '
        Me.LBL_RecentFluids.Text = "Recent Fluids"
        Me.LBL_RecentFluids.Location = New System.Drawing.Point(8, 158)
        Me.LBL_RecentFluids.AutoSize = True
        Me.LBL_RecentFluids.Name = "LBL_RecentFluids"
        Me.LBL_RecentFluids.TabIndex = 6
        '
        'CMB_RecentFluids
        '
        Me.CMB_RecentFluids.Location = New System.Drawing.Point(8, 176)
        Me.CMB_RecentFluids.Size = New System.Drawing.Size(314, 21)
        Me.CMB_RecentFluids.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RecentFluids.ContextMenuStrip = Me.CM_MenuStrip
        Me.CMB_RecentFluids.Name = "CMB_RecentFluids"
        Me.CMB_RecentFluids.TabIndex = 7
        '
        'LBL_Alias
        '
        Me.LBL_Alias.Text = "Alias"
        Me.LBL_Alias.Location = New System.Drawing.Point(8, 208)
        Me.LBL_Alias.AutoSize = True
        Me.LBL_Alias.Enabled = False
        Me.LBL_Alias.Name = "LBL_Alias"
        Me.LBL_Alias.TabIndex = 8
        '
        'TXT_Alias
        '
        Me.TXT_Alias.Location = New System.Drawing.Point(8, 226)
        Me.TXT_Alias.Size = New System.Drawing.Size(150, 20)
        Me.TXT_Alias.Enabled = False
        Me.TXT_Alias.Name = "TXT_Alias"
        Me.TXT_Alias.TabIndex = 9
        '
        'BTN_SetAlias
        '
        Me.BTN_SetAlias.Text = "Set Alias"
        Me.BTN_SetAlias.Location = New System.Drawing.Point(164, 224)
        Me.BTN_SetAlias.Size = New System.Drawing.Size(76, 24)
        Me.BTN_SetAlias.Enabled = False
        Me.BTN_SetAlias.Name = "BTN_SetAlias"
        Me.BTN_SetAlias.TabIndex = 10
        '
        'BTN_ResetAlias
        '
        Me.BTN_ResetAlias.Text = "Reset"
        Me.BTN_ResetAlias.Location = New System.Drawing.Point(246, 224)
        Me.BTN_ResetAlias.Size = New System.Drawing.Size(76, 24)
        Me.BTN_ResetAlias.Enabled = False
        Me.BTN_ResetAlias.Name = "BTN_ResetAlias"
        Me.BTN_ResetAlias.TabIndex = 11
        '
        'LBL_WidthTester
        '
        Me.LBL_WidthTester.Location = New System.Drawing.Point(8, 250)
        Me.LBL_WidthTester.AutoSize = True
        Me.LBL_WidthTester.Visible = False
        Me.LBL_WidthTester.Name = "LBL_WidthTester"
        Me.LBL_WidthTester.TabIndex = 12
        '
        'GBX_Input
        '
        Me.GBX_Input.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_InputMode_Single, Me.OPT_InputMode_TwoPoints, Me.OPT_InputMode_Range, Me.LBL_Value1, Me.LBL_Value2, Me.LBL_Inc, Me.LBL_Property1, Me.CMB_Property1, Me.CMB_Property1Units, Me.TXT_Property1Value1, Me.TXT_Property1Value2, Me.TXT_Property1Inc, Me.LBL_Property2, Me.CMB_Property2, Me.CMB_Property2Units, Me.TXT_Property2Value1, Me.TXT_Property2Value2, Me.TXT_Property2Inc, Me.BTN_Calculate, Me.BTN_Graph, Me.LBL_DemoInfo})
        Me.GBX_Input.Text = "Input Properties"
        Me.GBX_Input.Location = New System.Drawing.Point(346, 30)
        Me.GBX_Input.Size = New System.Drawing.Size(540, 262)
        Me.GBX_Input.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GBX_Input.Name = "GBX_Input"
        Me.GBX_Input.TabIndex = 13
        '
        'OPT_InputMode_Single
        '
        Me.OPT_InputMode_Single.Text = "Single Point"
        Me.OPT_InputMode_Single.Location = New System.Drawing.Point(10, 20)
        Me.OPT_InputMode_Single.AutoSize = True
        Me.OPT_InputMode_Single.Name = "OPT_InputMode_Single"
        Me.OPT_InputMode_Single.TabIndex = 14
        '
        'OPT_InputMode_TwoPoints
        '
        Me.OPT_InputMode_TwoPoints.Text = "Two Points"
        Me.OPT_InputMode_TwoPoints.Location = New System.Drawing.Point(130, 20)
        Me.OPT_InputMode_TwoPoints.AutoSize = True
        Me.OPT_InputMode_TwoPoints.Name = "OPT_InputMode_TwoPoints"
        Me.OPT_InputMode_TwoPoints.TabIndex = 15
        '
        'OPT_InputMode_Range
        '
        Me.OPT_InputMode_Range.Text = "Range"
        Me.OPT_InputMode_Range.Location = New System.Drawing.Point(250, 20)
        Me.OPT_InputMode_Range.AutoSize = True
        Me.OPT_InputMode_Range.Name = "OPT_InputMode_Range"
        Me.OPT_InputMode_Range.TabIndex = 16
        '
        'LBL_Value1
        '
        Me.LBL_Value1.Text = "Value"
        Me.LBL_Value1.Location = New System.Drawing.Point(290, 50)
        Me.LBL_Value1.AutoSize = True
        Me.LBL_Value1.Name = "LBL_Value1"
        Me.LBL_Value1.TabIndex = 17
        '
        'LBL_Value2
        '
        Me.LBL_Value2.Text = "Value 2 / End"
        Me.LBL_Value2.Location = New System.Drawing.Point(370, 50)
        Me.LBL_Value2.AutoSize = True
        Me.LBL_Value2.Name = "LBL_Value2"
        Me.LBL_Value2.TabIndex = 18
        '
        'LBL_Inc
        '
        Me.LBL_Inc.Text = "Increment"
        Me.LBL_Inc.Location = New System.Drawing.Point(450, 50)
        Me.LBL_Inc.AutoSize = True
        Me.LBL_Inc.Name = "LBL_Inc"
        Me.LBL_Inc.TabIndex = 19
        '
        'LBL_Property1
        '
        Me.LBL_Property1.Text = "Property #1"
        Me.LBL_Property1.Location = New System.Drawing.Point(10, 54)
        Me.LBL_Property1.AutoSize = True
        Me.LBL_Property1.Name = "LBL_Property1"
        Me.LBL_Property1.TabIndex = 20
        '
        'CMB_Property1
        '
        Me.CMB_Property1.Location = New System.Drawing.Point(10, 70)
        Me.CMB_Property1.Size = New System.Drawing.Size(170, 21)
        Me.CMB_Property1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Property1.Name = "CMB_Property1"
        Me.CMB_Property1.TabIndex = 21
        '
        'CMB_Property1Units
        '
        Me.CMB_Property1Units.Location = New System.Drawing.Point(186, 70)
        Me.CMB_Property1Units.Size = New System.Drawing.Size(96, 21)
        Me.CMB_Property1Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Property1Units.Name = "CMB_Property1Units"
        Me.CMB_Property1Units.TabIndex = 22
        '
        'TXT_Property1Value1
        '
        Me.TXT_Property1Value1.Location = New System.Drawing.Point(290, 70)
        Me.TXT_Property1Value1.Size = New System.Drawing.Size(74, 20)
        Me.TXT_Property1Value1.Name = "TXT_Property1Value1"
        Me.TXT_Property1Value1.TabIndex = 23
        '
        'TXT_Property1Value2
        '
        Me.TXT_Property1Value2.Location = New System.Drawing.Point(370, 70)
        Me.TXT_Property1Value2.Size = New System.Drawing.Size(74, 20)
        Me.TXT_Property1Value2.Visible = False
        Me.TXT_Property1Value2.Name = "TXT_Property1Value2"
        Me.TXT_Property1Value2.TabIndex = 24
        '
        'TXT_Property1Inc
        '
        Me.TXT_Property1Inc.Location = New System.Drawing.Point(450, 70)
        Me.TXT_Property1Inc.Size = New System.Drawing.Size(74, 20)
        Me.TXT_Property1Inc.Visible = False
        Me.TXT_Property1Inc.Name = "TXT_Property1Inc"
        Me.TXT_Property1Inc.TabIndex = 25
        '
        'LBL_Property2
        '
        Me.LBL_Property2.Text = "Property #2"
        Me.LBL_Property2.Location = New System.Drawing.Point(10, 94)
        Me.LBL_Property2.AutoSize = True
        Me.LBL_Property2.Name = "LBL_Property2"
        Me.LBL_Property2.TabIndex = 26
        '
        'CMB_Property2
        '
        Me.CMB_Property2.Location = New System.Drawing.Point(10, 110)
        Me.CMB_Property2.Size = New System.Drawing.Size(170, 21)
        Me.CMB_Property2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Property2.Name = "CMB_Property2"
        Me.CMB_Property2.TabIndex = 27
        '
        'CMB_Property2Units
        '
        Me.CMB_Property2Units.Location = New System.Drawing.Point(186, 110)
        Me.CMB_Property2Units.Size = New System.Drawing.Size(96, 21)
        Me.CMB_Property2Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Property2Units.Name = "CMB_Property2Units"
        Me.CMB_Property2Units.TabIndex = 28
        '
        'TXT_Property2Value1
        '
        Me.TXT_Property2Value1.Location = New System.Drawing.Point(290, 110)
        Me.TXT_Property2Value1.Size = New System.Drawing.Size(74, 20)
        Me.TXT_Property2Value1.Name = "TXT_Property2Value1"
        Me.TXT_Property2Value1.TabIndex = 29
        '
        'TXT_Property2Value2
        '
        Me.TXT_Property2Value2.Location = New System.Drawing.Point(370, 110)
        Me.TXT_Property2Value2.Size = New System.Drawing.Size(74, 20)
        Me.TXT_Property2Value2.Visible = False
        Me.TXT_Property2Value2.Name = "TXT_Property2Value2"
        Me.TXT_Property2Value2.TabIndex = 30
        '
        'TXT_Property2Inc
        '
        Me.TXT_Property2Inc.Location = New System.Drawing.Point(450, 110)
        Me.TXT_Property2Inc.Size = New System.Drawing.Size(74, 20)
        Me.TXT_Property2Inc.Visible = False
        Me.TXT_Property2Inc.Name = "TXT_Property2Inc"
        Me.TXT_Property2Inc.TabIndex = 31
        '
        'BTN_Calculate
        '
        Me.BTN_Calculate.Text = "&Calculate"
        Me.BTN_Calculate.Location = New System.Drawing.Point(10, 150)
        Me.BTN_Calculate.Size = New System.Drawing.Size(100, 28)
        Me.BTN_Calculate.Enabled = False
        Me.BTN_Calculate.Name = "BTN_Calculate"
        Me.BTN_Calculate.TabIndex = 32
        '
        'BTN_Graph
        '
        Me.BTN_Graph.Text = "&Graph..."
        Me.BTN_Graph.Location = New System.Drawing.Point(116, 150)
        Me.BTN_Graph.Size = New System.Drawing.Size(100, 28)
        Me.BTN_Graph.Enabled = False
        Me.BTN_Graph.Name = "BTN_Graph"
        Me.BTN_Graph.TabIndex = 33
        '
        'LBL_DemoInfo
        '
        Me.LBL_DemoInfo.Location = New System.Drawing.Point(10, 190)
        Me.LBL_DemoInfo.Size = New System.Drawing.Size(514, 40)
        Me.LBL_DemoInfo.ForeColor = System.Drawing.Color.Red
        Me.LBL_DemoInfo.Visible = False
        Me.LBL_DemoInfo.Name = "LBL_DemoInfo"
        Me.LBL_DemoInfo.TabIndex = 34
        '
        'GRD_Output
        '
        Me.GRD_Output.Location = New System.Drawing.Point(8, 300)
        Me.GRD_Output.Size = New System.Drawing.Size(878, 300)
        Me.GRD_Output.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GRD_Output.AllowUserToAddRows = False
        Me.GRD_Output.AllowUserToDeleteRows = False
        Me.GRD_Output.ReadOnly = True
        Me.GRD_Output.ColumnHeadersVisible = False
        Me.GRD_Output.RowHeadersVisible = False
        Me.GRD_Output.Name = "GRD_Output"
        Me.GRD_Output.TabIndex = 35
        '
        'CPViewMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 608)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GBX_Fluid, Me.GBX_Input, Me.GRD_Output, Me.MNU_Main})
        Me.MainMenuStrip = Me.MNU_Main
        Me.Name = "CPViewMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CPViewMain"
        Me.MNU_Main.ResumeLayout(False)
        Me.MNU_Main.PerformLayout()
        Me.CM_MenuStrip.ResumeLayout(False)
        Me.GBX_Fluid.ResumeLayout(False)
        Me.GBX_Fluid.PerformLayout()
        Me.GBX_Input.ResumeLayout(False)
        Me.GBX_Input.PerformLayout()
        CType(Me.GRD_Output, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MNU_Main As System.Windows.Forms.MenuStrip
    Friend WithEvents MNU_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_File_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_File_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_File_SaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SEP_File1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MNU_File_PrintSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_File_PrintFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_File_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_File_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SEP_File2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MNU_File_ExportOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_File_SaveOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_File_SaveOutputAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SEP_File3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MNU_File_Recent0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_File_Recent1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_File_Recent2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_File_Recent3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SEP_File4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MNU_File_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Calculate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Tools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Tools_UnitPrefs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Tools_OutputControl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Tools_Graph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Help_Contents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Help_Support As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Help_Order As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Help_LatestRelease As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Help_HomePage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Help_MailToSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Help_SystemInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SEP_Help1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MNU_Help_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CM_MenuStrip_ClearRecentFluids As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GBX_Fluid As System.Windows.Forms.GroupBox
    Friend WithEvents TVW_ProjectFluids As System.Windows.Forms.TreeView
    Friend WithEvents BTN_SelectFluid As System.Windows.Forms.Button
    Friend WithEvents BTN_CreateMixture As System.Windows.Forms.Button
    Friend WithEvents BTN_RemoveFluid As System.Windows.Forms.Button
    Friend WithEvents LBL_RecentFluids As System.Windows.Forms.Label
    Friend WithEvents CMB_RecentFluids As System.Windows.Forms.ComboBox
    Friend WithEvents LBL_Alias As System.Windows.Forms.Label
    Friend WithEvents TXT_Alias As System.Windows.Forms.TextBox
    Friend WithEvents BTN_SetAlias As System.Windows.Forms.Button
    Friend WithEvents BTN_ResetAlias As System.Windows.Forms.Button
    Friend WithEvents LBL_WidthTester As System.Windows.Forms.Label
    Friend WithEvents GBX_Input As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_InputMode_Single As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_InputMode_TwoPoints As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_InputMode_Range As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_Value1 As System.Windows.Forms.Label
    Friend WithEvents LBL_Value2 As System.Windows.Forms.Label
    Friend WithEvents LBL_Inc As System.Windows.Forms.Label
    Friend WithEvents LBL_Property1 As System.Windows.Forms.Label
    Friend WithEvents CMB_Property1 As CodeBase.AFTComboBox
    Friend WithEvents CMB_Property1Units As CodeBase.AFTComboBox
    Friend WithEvents TXT_Property1Value1 As System.Windows.Forms.TextBox
    Friend WithEvents TXT_Property1Value2 As System.Windows.Forms.TextBox
    Friend WithEvents TXT_Property1Inc As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Property2 As System.Windows.Forms.Label
    Friend WithEvents CMB_Property2 As CodeBase.AFTComboBox
    Friend WithEvents CMB_Property2Units As CodeBase.AFTComboBox
    Friend WithEvents TXT_Property2Value1 As System.Windows.Forms.TextBox
    Friend WithEvents TXT_Property2Value2 As System.Windows.Forms.TextBox
    Friend WithEvents TXT_Property2Inc As System.Windows.Forms.TextBox
    Friend WithEvents BTN_Calculate As System.Windows.Forms.Button
    Friend WithEvents BTN_Graph As System.Windows.Forms.Button
    Friend WithEvents LBL_DemoInfo As System.Windows.Forms.Label
    Friend WithEvents GRD_Output As System.Windows.Forms.DataGridView
End Class
