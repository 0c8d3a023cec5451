Partial Class AEXDataTransferForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.TAB_AEXPumpData = New CodeBase.RENVEVIATab()
        Me.TAB_Import = New CodeBase.RENVEVIATabPage()
        Me.FRM_DatasheetImport = New System.Windows.Forms.Panel()
        Me.FRM_AnalysisCase = New System.Windows.Forms.GroupBox()
        Me.OPT_AnalysisCase_Rated = New System.Windows.Forms.RadioButton()
        Me.OPT_AnalysisCase_Verification = New System.Windows.Forms.RadioButton()
        Me.LBL_CopyData = New System.Windows.Forms.Label()
        Me.LBL_GeneralData = New System.Windows.Forms.Label()
        Me.LBL_ItemTagNumberData = New System.Windows.Forms.Label()
        Me.LBL_ProjectNumberData = New System.Windows.Forms.Label()
        Me.LBL_ItemTagNumber = New System.Windows.Forms.Label()
        Me.LBL_ProjectNumber = New System.Windows.Forms.Label()
        Me.LBL_PumpedFluidData = New System.Windows.Forms.Label()
        Me.LBL_ViscosityData = New System.Windows.Forms.Label()
        Me.LBL_VaporPressureData = New System.Windows.Forms.Label()
        Me.LBL_SpecificGravityData = New System.Windows.Forms.Label()
        Me.LBL_FluidNameData = New System.Windows.Forms.Label()
        Me.LBL_Viscosity = New System.Windows.Forms.Label()
        Me.LBL_VaporPressure = New System.Windows.Forms.Label()
        Me.LBL_SpecificGravity = New System.Windows.Forms.Label()
        Me.LBL_FluidName = New System.Windows.Forms.Label()
        Me.LBL_RatedOperatingConditionData = New System.Windows.Forms.Label()
        Me.LBL_RatedCapacityData = New System.Windows.Forms.Label()
        Me.LBL_RatedCapacity = New System.Windows.Forms.Label()
        Me.LBL_PerformanceData = New System.Windows.Forms.Label()
        Me.LBL_RatedNPSHCurveDataAvailable = New System.Windows.Forms.Label()
        Me.LBL_RatedEffCurveDataAvailable = New System.Windows.Forms.Label()
        Me.LBL_RatedHeadCurveDataAvailable = New System.Windows.Forms.Label()
        Me.LBL_RatedNPSHCurveData = New System.Windows.Forms.Label()
        Me.LBL_RatedEffCurveData = New System.Windows.Forms.Label()
        Me.LBL_RatedHeadCurveData = New System.Windows.Forms.Label()
        Me.TAB_Export = New CodeBase.RENVEVIATabPage()
        Me.FRM_PumpDatasheetExportData = New System.Windows.Forms.Panel()
        Me.BTN_FindMaxSuction = New System.Windows.Forms.Button()
        Me.LBL_MaxSuctionSearchError = New System.Windows.Forms.Label()
        Me.LBL_CopyExportData = New System.Windows.Forms.Label()
        Me.LBL_MaxSuctionPressureScenario = New System.Windows.Forms.Label()
        Me.LBL_SelectSearchScenarios = New System.Windows.Forms.Label()
        Me.LBL_RatedNPSHA = New System.Windows.Forms.Label()
        Me.LBL_RatedHydraulicPower = New System.Windows.Forms.Label()
        Me.LBL_RatedDifferentialHead = New System.Windows.Forms.Label()
        Me.LBL_RatedSuctionPressure = New System.Windows.Forms.Label()
        Me.LBL_MaxSuctionPressure = New System.Windows.Forms.Label()
        Me.LBL_RatedSuctionPressureData = New System.Windows.Forms.Label()
        Me.LBL_MaxSuctionPressureData = New System.Windows.Forms.Label()
        Me.LBL_RatedDifferentialHeadData = New System.Windows.Forms.Label()
        Me.LBL_RatedHydraulicPowerData = New System.Windows.Forms.Label()
        Me.LBL_RatedNPSHAData = New System.Windows.Forms.Label()
        Me.BTN_ImportPumpData = New System.Windows.Forms.Button()
        Me.CMB_SelectPump = New CodeBase.AFTComboBox()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.CMDialogOpen = New System.Windows.Forms.OpenFileDialog()
        Me.CMDialogSave = New System.Windows.Forms.SaveFileDialog()
        Me.CMDialogFont = New System.Windows.Forms.FontDialog()
        Me.CMDialogColor = New System.Windows.Forms.ColorDialog()
        Me.CMDialogPrint = New System.Windows.Forms.PrintDialog()
        Me.LBL_PumpDatasheetFile = New System.Windows.Forms.Label()
        Me.LBL_PumpDatasheetFilename = New System.Windows.Forms.Label()
        Me.LBL_BasisPumpFromModel = New System.Windows.Forms.Label()
        CType(Me.TAB_AEXPumpData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_AEXPumpData.SuspendLayout()
        Me.TAB_Import.SuspendLayout()
        Me.FRM_DatasheetImport.SuspendLayout()
        Me.FRM_AnalysisCase.SuspendLayout()
        Me.TAB_Export.SuspendLayout()
        Me.FRM_PumpDatasheetExportData.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Location = New System.Drawing.Point(428, 495)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(89, 23)
        Me.BTN_OK.TabIndex = 6
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'TAB_AEXPumpData
        '
        Me.TAB_AEXPumpData.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_AEXPumpData.Controls.Add(Me.TAB_Import)
        Me.TAB_AEXPumpData.Controls.Add(Me.TAB_Export)
        Me.TAB_AEXPumpData.ImageList = Nothing
        Me.TAB_AEXPumpData.Location = New System.Drawing.Point(17, 130)
        Me.TAB_AEXPumpData.Name = "TAB_AEXPumpData"
        Me.TAB_AEXPumpData.SelectedIndex = 0
        Me.TAB_AEXPumpData.SelectedTab = Me.TAB_Import
        Me.TAB_AEXPumpData.SelectedTabPage = Me.TAB_Import
        Me.TAB_AEXPumpData.ShowTabs = True
        Me.TAB_AEXPumpData.Size = New System.Drawing.Size(595, 348)
        Me.TAB_AEXPumpData.TabIndex = 5
        Me.TAB_AEXPumpData.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Import, Me.TAB_Export})
        Me.TAB_AEXPumpData.TabsSpacing = 0
        '
        'TAB_Import
        '
        Me.TAB_Import.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Import.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Import.Controls.Add(Me.FRM_DatasheetImport)
        Me.TAB_Import.Name = "TAB_Import"
        Me.TAB_Import.Size = New System.Drawing.Size(589, 320)
        Me.TAB_Import.TabVisible = True
        Me.TAB_Import.Text = "  &Import Pump Data  "
        '
        'FRM_DatasheetImport
        '
        Me.FRM_DatasheetImport.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_DatasheetImport.Controls.Add(Me.FRM_AnalysisCase)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_CopyData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_GeneralData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_ItemTagNumberData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_ProjectNumberData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_ItemTagNumber)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_ProjectNumber)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_PumpedFluidData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_ViscosityData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_VaporPressureData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_SpecificGravityData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_FluidNameData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_Viscosity)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_VaporPressure)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_SpecificGravity)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_FluidName)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_RatedOperatingConditionData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_RatedCapacityData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_RatedCapacity)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_PerformanceData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_RatedNPSHCurveDataAvailable)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_RatedEffCurveDataAvailable)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_RatedHeadCurveDataAvailable)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_RatedNPSHCurveData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_RatedEffCurveData)
        Me.FRM_DatasheetImport.Controls.Add(Me.LBL_RatedHeadCurveData)
        Me.FRM_DatasheetImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_DatasheetImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_DatasheetImport.Location = New System.Drawing.Point(0, 0)
        Me.FRM_DatasheetImport.Name = "FRM_DatasheetImport"
        Me.FRM_DatasheetImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_DatasheetImport.Size = New System.Drawing.Size(588, 317)
        Me.FRM_DatasheetImport.TabIndex = 0
        '
        'FRM_AnalysisCase
        '
        Me.FRM_AnalysisCase.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_AnalysisCase.Controls.Add(Me.OPT_AnalysisCase_Rated)
        Me.FRM_AnalysisCase.Controls.Add(Me.OPT_AnalysisCase_Verification)
        Me.FRM_AnalysisCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_AnalysisCase.Location = New System.Drawing.Point(8, 17)
        Me.FRM_AnalysisCase.Name = "FRM_AnalysisCase"
        Me.FRM_AnalysisCase.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_AnalysisCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_AnalysisCase.Size = New System.Drawing.Size(176, 48)
        Me.FRM_AnalysisCase.TabIndex = 0
        Me.FRM_AnalysisCase.TabStop = False
        Me.FRM_AnalysisCase.Text = "&Analysis Case"
        '
        'OPT_AnalysisCase_Rated
        '
        Me.OPT_AnalysisCase_Rated.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AnalysisCase_Rated.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AnalysisCase_Rated.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AnalysisCase_Rated.Location = New System.Drawing.Point(13, 20)
        Me.OPT_AnalysisCase_Rated.Name = "OPT_AnalysisCase_Rated"
        Me.OPT_AnalysisCase_Rated.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AnalysisCase_Rated.Size = New System.Drawing.Size(73, 18)
        Me.OPT_AnalysisCase_Rated.TabIndex = 0
        Me.OPT_AnalysisCase_Rated.TabStop = True
        Me.OPT_AnalysisCase_Rated.Tag = "0"
        Me.OPT_AnalysisCase_Rated.Text = "&Rated"
        Me.OPT_AnalysisCase_Rated.UseVisualStyleBackColor = False
        '
        'OPT_AnalysisCase_Verification
        '
        Me.OPT_AnalysisCase_Verification.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AnalysisCase_Verification.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AnalysisCase_Verification.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AnalysisCase_Verification.Location = New System.Drawing.Point(87, 20)
        Me.OPT_AnalysisCase_Verification.Name = "OPT_AnalysisCase_Verification"
        Me.OPT_AnalysisCase_Verification.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AnalysisCase_Verification.Size = New System.Drawing.Size(73, 18)
        Me.OPT_AnalysisCase_Verification.TabIndex = 1
        Me.OPT_AnalysisCase_Verification.TabStop = True
        Me.OPT_AnalysisCase_Verification.Tag = "1"
        Me.OPT_AnalysisCase_Verification.Text = "&Verification"
        Me.OPT_AnalysisCase_Verification.UseVisualStyleBackColor = False
        '
        'LBL_CopyData
        '
        Me.LBL_CopyData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CopyData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CopyData.ForeColor = System.Drawing.Color.Blue
        Me.LBL_CopyData.Location = New System.Drawing.Point(195, 37)
        Me.LBL_CopyData.Name = "LBL_CopyData"
        Me.LBL_CopyData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CopyData.Size = New System.Drawing.Size(254, 13)
        Me.LBL_CopyData.TabIndex = 1
        Me.LBL_CopyData.Text = "Data will be copied to the currently loaded scenario."
        '
        'LBL_GeneralData
        '
        Me.LBL_GeneralData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_GeneralData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GeneralData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_GeneralData.Location = New System.Drawing.Point(11, 91)
        Me.LBL_GeneralData.Name = "LBL_GeneralData"
        Me.LBL_GeneralData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_GeneralData.Size = New System.Drawing.Size(134, 19)
        Me.LBL_GeneralData.TabIndex = 2
        Me.LBL_GeneralData.Text = "General Data"
        '
        'LBL_ItemTagNumberData
        '
        Me.LBL_ItemTagNumberData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ItemTagNumberData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ItemTagNumberData.ForeColor = System.Drawing.Color.Red
        Me.LBL_ItemTagNumberData.Location = New System.Drawing.Point(108, 140)
        Me.LBL_ItemTagNumberData.Name = "LBL_ItemTagNumberData"
        Me.LBL_ItemTagNumberData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ItemTagNumberData.Size = New System.Drawing.Size(161, 13)
        Me.LBL_ItemTagNumberData.TabIndex = 9
        Me.LBL_ItemTagNumberData.Text = "Unspecified"
        '
        'LBL_ProjectNumberData
        '
        Me.LBL_ProjectNumberData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ProjectNumberData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ProjectNumberData.ForeColor = System.Drawing.Color.Red
        Me.LBL_ProjectNumberData.Location = New System.Drawing.Point(108, 115)
        Me.LBL_ProjectNumberData.Name = "LBL_ProjectNumberData"
        Me.LBL_ProjectNumberData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ProjectNumberData.Size = New System.Drawing.Size(161, 13)
        Me.LBL_ProjectNumberData.TabIndex = 5
        Me.LBL_ProjectNumberData.Text = "Unspecified"
        '
        'LBL_ItemTagNumber
        '
        Me.LBL_ItemTagNumber.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ItemTagNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ItemTagNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ItemTagNumber.Location = New System.Drawing.Point(11, 140)
        Me.LBL_ItemTagNumber.Name = "LBL_ItemTagNumber"
        Me.LBL_ItemTagNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ItemTagNumber.Size = New System.Drawing.Size(87, 13)
        Me.LBL_ItemTagNumber.TabIndex = 8
        Me.LBL_ItemTagNumber.Text = "Item Tag Number:"
        '
        'LBL_ProjectNumber
        '
        Me.LBL_ProjectNumber.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ProjectNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ProjectNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ProjectNumber.Location = New System.Drawing.Point(11, 115)
        Me.LBL_ProjectNumber.Name = "LBL_ProjectNumber"
        Me.LBL_ProjectNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ProjectNumber.Size = New System.Drawing.Size(87, 13)
        Me.LBL_ProjectNumber.TabIndex = 4
        Me.LBL_ProjectNumber.Text = "Project Number:"
        '
        'LBL_PumpedFluidData
        '
        Me.LBL_PumpedFluidData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PumpedFluidData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PumpedFluidData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PumpedFluidData.Location = New System.Drawing.Point(11, 172)
        Me.LBL_PumpedFluidData.Name = "LBL_PumpedFluidData"
        Me.LBL_PumpedFluidData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PumpedFluidData.Size = New System.Drawing.Size(134, 19)
        Me.LBL_PumpedFluidData.TabIndex = 10
        Me.LBL_PumpedFluidData.Text = "Pumped Fluid Data"
        '
        'LBL_ViscosityData
        '
        Me.LBL_ViscosityData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ViscosityData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ViscosityData.ForeColor = System.Drawing.Color.Red
        Me.LBL_ViscosityData.Location = New System.Drawing.Point(108, 248)
        Me.LBL_ViscosityData.Name = "LBL_ViscosityData"
        Me.LBL_ViscosityData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ViscosityData.Size = New System.Drawing.Size(161, 13)
        Me.LBL_ViscosityData.TabIndex = 21
        Me.LBL_ViscosityData.Text = "Unspecified"
        '
        'LBL_VaporPressureData
        '
        Me.LBL_VaporPressureData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_VaporPressureData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_VaporPressureData.ForeColor = System.Drawing.Color.Red
        Me.LBL_VaporPressureData.Location = New System.Drawing.Point(108, 274)
        Me.LBL_VaporPressureData.Name = "LBL_VaporPressureData"
        Me.LBL_VaporPressureData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_VaporPressureData.Size = New System.Drawing.Size(161, 13)
        Me.LBL_VaporPressureData.TabIndex = 25
        Me.LBL_VaporPressureData.Text = "Unspecified"
        '
        'LBL_SpecificGravityData
        '
        Me.LBL_SpecificGravityData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SpecificGravityData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SpecificGravityData.ForeColor = System.Drawing.Color.Red
        Me.LBL_SpecificGravityData.Location = New System.Drawing.Point(108, 222)
        Me.LBL_SpecificGravityData.Name = "LBL_SpecificGravityData"
        Me.LBL_SpecificGravityData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SpecificGravityData.Size = New System.Drawing.Size(161, 13)
        Me.LBL_SpecificGravityData.TabIndex = 17
        Me.LBL_SpecificGravityData.Text = "Unspecified"
        '
        'LBL_FluidNameData
        '
        Me.LBL_FluidNameData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_FluidNameData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FluidNameData.ForeColor = System.Drawing.Color.Red
        Me.LBL_FluidNameData.Location = New System.Drawing.Point(108, 196)
        Me.LBL_FluidNameData.Name = "LBL_FluidNameData"
        Me.LBL_FluidNameData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FluidNameData.Size = New System.Drawing.Size(161, 13)
        Me.LBL_FluidNameData.TabIndex = 13
        Me.LBL_FluidNameData.Text = "Unspecified"
        '
        'LBL_Viscosity
        '
        Me.LBL_Viscosity.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Viscosity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Viscosity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Viscosity.Location = New System.Drawing.Point(11, 248)
        Me.LBL_Viscosity.Name = "LBL_Viscosity"
        Me.LBL_Viscosity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Viscosity.Size = New System.Drawing.Size(80, 13)
        Me.LBL_Viscosity.TabIndex = 20
        Me.LBL_Viscosity.Text = "Viscosity:"
        '
        'LBL_VaporPressure
        '
        Me.LBL_VaporPressure.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_VaporPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_VaporPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_VaporPressure.Location = New System.Drawing.Point(11, 274)
        Me.LBL_VaporPressure.Name = "LBL_VaporPressure"
        Me.LBL_VaporPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_VaporPressure.Size = New System.Drawing.Size(80, 13)
        Me.LBL_VaporPressure.TabIndex = 24
        Me.LBL_VaporPressure.Text = "Vapor Pressure:"
        '
        'LBL_SpecificGravity
        '
        Me.LBL_SpecificGravity.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SpecificGravity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SpecificGravity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SpecificGravity.Location = New System.Drawing.Point(11, 222)
        Me.LBL_SpecificGravity.Name = "LBL_SpecificGravity"
        Me.LBL_SpecificGravity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SpecificGravity.Size = New System.Drawing.Size(80, 13)
        Me.LBL_SpecificGravity.TabIndex = 16
        Me.LBL_SpecificGravity.Text = "Specific Gravity:"
        '
        'LBL_FluidName
        '
        Me.LBL_FluidName.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_FluidName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FluidName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FluidName.Location = New System.Drawing.Point(11, 196)
        Me.LBL_FluidName.Name = "LBL_FluidName"
        Me.LBL_FluidName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FluidName.Size = New System.Drawing.Size(80, 13)
        Me.LBL_FluidName.TabIndex = 12
        Me.LBL_FluidName.Text = "Fluid Name:"
        '
        'LBL_RatedOperatingConditionData
        '
        Me.LBL_RatedOperatingConditionData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedOperatingConditionData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedOperatingConditionData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RatedOperatingConditionData.Location = New System.Drawing.Point(316, 91)
        Me.LBL_RatedOperatingConditionData.Name = "LBL_RatedOperatingConditionData"
        Me.LBL_RatedOperatingConditionData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedOperatingConditionData.Size = New System.Drawing.Size(163, 19)
        Me.LBL_RatedOperatingConditionData.TabIndex = 3
        Me.LBL_RatedOperatingConditionData.Text = "Rated Operating Condition Data"
        '
        'LBL_RatedCapacityData
        '
        Me.LBL_RatedCapacityData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedCapacityData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedCapacityData.ForeColor = System.Drawing.Color.Red
        Me.LBL_RatedCapacityData.Location = New System.Drawing.Point(411, 115)
        Me.LBL_RatedCapacityData.Name = "LBL_RatedCapacityData"
        Me.LBL_RatedCapacityData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedCapacityData.Size = New System.Drawing.Size(161, 13)
        Me.LBL_RatedCapacityData.TabIndex = 7
        Me.LBL_RatedCapacityData.Text = "Unspecified"
        '
        'LBL_RatedCapacity
        '
        Me.LBL_RatedCapacity.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedCapacity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedCapacity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RatedCapacity.Location = New System.Drawing.Point(316, 115)
        Me.LBL_RatedCapacity.Name = "LBL_RatedCapacity"
        Me.LBL_RatedCapacity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedCapacity.Size = New System.Drawing.Size(80, 13)
        Me.LBL_RatedCapacity.TabIndex = 6
        Me.LBL_RatedCapacity.Text = "Rated Capacity:"
        '
        'LBL_PerformanceData
        '
        Me.LBL_PerformanceData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PerformanceData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PerformanceData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PerformanceData.Location = New System.Drawing.Point(316, 172)
        Me.LBL_PerformanceData.Name = "LBL_PerformanceData"
        Me.LBL_PerformanceData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PerformanceData.Size = New System.Drawing.Size(163, 19)
        Me.LBL_PerformanceData.TabIndex = 11
        Me.LBL_PerformanceData.Text = "Rated Performance Data"
        '
        'LBL_RatedNPSHCurveDataAvailable
        '
        Me.LBL_RatedNPSHCurveDataAvailable.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedNPSHCurveDataAvailable.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedNPSHCurveDataAvailable.ForeColor = System.Drawing.Color.Red
        Me.LBL_RatedNPSHCurveDataAvailable.Location = New System.Drawing.Point(467, 222)
        Me.LBL_RatedNPSHCurveDataAvailable.Name = "LBL_RatedNPSHCurveDataAvailable"
        Me.LBL_RatedNPSHCurveDataAvailable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedNPSHCurveDataAvailable.Size = New System.Drawing.Size(80, 13)
        Me.LBL_RatedNPSHCurveDataAvailable.TabIndex = 19
        Me.LBL_RatedNPSHCurveDataAvailable.Text = "Unspecified"
        '
        'LBL_RatedEffCurveDataAvailable
        '
        Me.LBL_RatedEffCurveDataAvailable.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedEffCurveDataAvailable.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedEffCurveDataAvailable.ForeColor = System.Drawing.Color.Red
        Me.LBL_RatedEffCurveDataAvailable.Location = New System.Drawing.Point(467, 248)
        Me.LBL_RatedEffCurveDataAvailable.Name = "LBL_RatedEffCurveDataAvailable"
        Me.LBL_RatedEffCurveDataAvailable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedEffCurveDataAvailable.Size = New System.Drawing.Size(80, 13)
        Me.LBL_RatedEffCurveDataAvailable.TabIndex = 23
        Me.LBL_RatedEffCurveDataAvailable.Text = "Unspecified"
        '
        'LBL_RatedHeadCurveDataAvailable
        '
        Me.LBL_RatedHeadCurveDataAvailable.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedHeadCurveDataAvailable.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedHeadCurveDataAvailable.ForeColor = System.Drawing.Color.Red
        Me.LBL_RatedHeadCurveDataAvailable.Location = New System.Drawing.Point(467, 196)
        Me.LBL_RatedHeadCurveDataAvailable.Name = "LBL_RatedHeadCurveDataAvailable"
        Me.LBL_RatedHeadCurveDataAvailable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedHeadCurveDataAvailable.Size = New System.Drawing.Size(80, 13)
        Me.LBL_RatedHeadCurveDataAvailable.TabIndex = 15
        Me.LBL_RatedHeadCurveDataAvailable.Text = "Unspecified"
        '
        'LBL_RatedNPSHCurveData
        '
        Me.LBL_RatedNPSHCurveData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedNPSHCurveData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedNPSHCurveData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RatedNPSHCurveData.Location = New System.Drawing.Point(316, 222)
        Me.LBL_RatedNPSHCurveData.Name = "LBL_RatedNPSHCurveData"
        Me.LBL_RatedNPSHCurveData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedNPSHCurveData.Size = New System.Drawing.Size(146, 13)
        Me.LBL_RatedNPSHCurveData.TabIndex = 18
        Me.LBL_RatedNPSHCurveData.Text = "Rated NPSH Curve Data:"
        '
        'LBL_RatedEffCurveData
        '
        Me.LBL_RatedEffCurveData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedEffCurveData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedEffCurveData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RatedEffCurveData.Location = New System.Drawing.Point(316, 248)
        Me.LBL_RatedEffCurveData.Name = "LBL_RatedEffCurveData"
        Me.LBL_RatedEffCurveData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedEffCurveData.Size = New System.Drawing.Size(146, 13)
        Me.LBL_RatedEffCurveData.TabIndex = 22
        Me.LBL_RatedEffCurveData.Text = "Rated Efficiency Curve Data:"
        '
        'LBL_RatedHeadCurveData
        '
        Me.LBL_RatedHeadCurveData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedHeadCurveData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedHeadCurveData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RatedHeadCurveData.Location = New System.Drawing.Point(316, 196)
        Me.LBL_RatedHeadCurveData.Name = "LBL_RatedHeadCurveData"
        Me.LBL_RatedHeadCurveData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedHeadCurveData.Size = New System.Drawing.Size(146, 13)
        Me.LBL_RatedHeadCurveData.TabIndex = 14
        Me.LBL_RatedHeadCurveData.Text = "Rated Head Curve Data:"
        '
        'TAB_Export
        '
        Me.TAB_Export.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Export.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Export.Controls.Add(Me.FRM_PumpDatasheetExportData)
        Me.TAB_Export.Name = "TAB_Export"
        Me.TAB_Export.Size = New System.Drawing.Size(589, 320)
        Me.TAB_Export.TabVisible = True
        Me.TAB_Export.Text = "  &Export Pump Data  "
        '
        'FRM_PumpDatasheetExportData
        '
        Me.FRM_PumpDatasheetExportData.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.BTN_FindMaxSuction)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_MaxSuctionSearchError)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_CopyExportData)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_MaxSuctionPressureScenario)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_SelectSearchScenarios)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_RatedNPSHA)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_RatedHydraulicPower)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_RatedDifferentialHead)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_RatedSuctionPressure)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_MaxSuctionPressure)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_RatedSuctionPressureData)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_MaxSuctionPressureData)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_RatedDifferentialHeadData)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_RatedHydraulicPowerData)
        Me.FRM_PumpDatasheetExportData.Controls.Add(Me.LBL_RatedNPSHAData)
        Me.FRM_PumpDatasheetExportData.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_PumpDatasheetExportData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_PumpDatasheetExportData.Location = New System.Drawing.Point(0, 0)
        Me.FRM_PumpDatasheetExportData.Name = "FRM_PumpDatasheetExportData"
        Me.FRM_PumpDatasheetExportData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_PumpDatasheetExportData.Size = New System.Drawing.Size(588, 317)
        Me.FRM_PumpDatasheetExportData.TabIndex = 0
        '
        'BTN_FindMaxSuction
        '
        Me.BTN_FindMaxSuction.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_FindMaxSuction.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_FindMaxSuction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_FindMaxSuction.Location = New System.Drawing.Point(10, 189)
        Me.BTN_FindMaxSuction.Name = "BTN_FindMaxSuction"
        Me.BTN_FindMaxSuction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_FindMaxSuction.Size = New System.Drawing.Size(107, 23)
        Me.BTN_FindMaxSuction.TabIndex = 9
        Me.BTN_FindMaxSuction.Text = "&Find Max Suction..."
        Me.BTN_FindMaxSuction.UseVisualStyleBackColor = False
        '
        'LBL_MaxSuctionSearchError
        '
        Me.LBL_MaxSuctionSearchError.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxSuctionSearchError.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxSuctionSearchError.ForeColor = System.Drawing.Color.Red
        Me.LBL_MaxSuctionSearchError.Location = New System.Drawing.Point(11, 282)
        Me.LBL_MaxSuctionSearchError.Name = "LBL_MaxSuctionSearchError"
        Me.LBL_MaxSuctionSearchError.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxSuctionSearchError.Size = New System.Drawing.Size(463, 21)
        Me.LBL_MaxSuctionSearchError.TabIndex = 14
        Me.LBL_MaxSuctionSearchError.Text = "An error occured accessing the suction pressure data in one or more of the select" &
    "ed scenarios."
        '
        'LBL_CopyExportData
        '
        Me.LBL_CopyExportData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CopyExportData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CopyExportData.ForeColor = System.Drawing.Color.Blue
        Me.LBL_CopyExportData.Location = New System.Drawing.Point(11, 23)
        Me.LBL_CopyExportData.Name = "LBL_CopyExportData"
        Me.LBL_CopyExportData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CopyExportData.Size = New System.Drawing.Size(367, 13)
        Me.LBL_CopyExportData.TabIndex = 0
        Me.LBL_CopyExportData.Text = "Rated data will be copied to the datasheet from the currently loaded scenario."
        '
        'LBL_MaxSuctionPressureScenario
        '
        Me.LBL_MaxSuctionPressureScenario.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxSuctionPressureScenario.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxSuctionPressureScenario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxSuctionPressureScenario.Location = New System.Drawing.Point(10, 230)
        Me.LBL_MaxSuctionPressureScenario.Name = "LBL_MaxSuctionPressureScenario"
        Me.LBL_MaxSuctionPressureScenario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxSuctionPressureScenario.Size = New System.Drawing.Size(158, 13)
        Me.LBL_MaxSuctionPressureScenario.TabIndex = 10
        Me.LBL_MaxSuctionPressureScenario.Text = "Max Suction Pressure Scenario:"
        '
        'LBL_SelectSearchScenarios
        '
        Me.LBL_SelectSearchScenarios.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SelectSearchScenarios.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SelectSearchScenarios.ForeColor = System.Drawing.Color.Red
        Me.LBL_SelectSearchScenarios.Location = New System.Drawing.Point(170, 230)
        Me.LBL_SelectSearchScenarios.Name = "LBL_SelectSearchScenarios"
        Me.LBL_SelectSearchScenarios.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SelectSearchScenarios.Size = New System.Drawing.Size(407, 13)
        Me.LBL_SelectSearchScenarios.TabIndex = 11
        Me.LBL_SelectSearchScenarios.Text = "Unspecified"
        '
        'LBL_RatedNPSHA
        '
        Me.LBL_RatedNPSHA.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedNPSHA.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedNPSHA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RatedNPSHA.Location = New System.Drawing.Point(11, 142)
        Me.LBL_RatedNPSHA.Name = "LBL_RatedNPSHA"
        Me.LBL_RatedNPSHA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedNPSHA.Size = New System.Drawing.Size(117, 13)
        Me.LBL_RatedNPSHA.TabIndex = 7
        Me.LBL_RatedNPSHA.Text = "Rated NPSHA:"
        '
        'LBL_RatedHydraulicPower
        '
        Me.LBL_RatedHydraulicPower.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedHydraulicPower.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedHydraulicPower.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RatedHydraulicPower.Location = New System.Drawing.Point(11, 115)
        Me.LBL_RatedHydraulicPower.Name = "LBL_RatedHydraulicPower"
        Me.LBL_RatedHydraulicPower.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedHydraulicPower.Size = New System.Drawing.Size(117, 13)
        Me.LBL_RatedHydraulicPower.TabIndex = 5
        Me.LBL_RatedHydraulicPower.Text = "Rated Hydraulic Power:"
        '
        'LBL_RatedDifferentialHead
        '
        Me.LBL_RatedDifferentialHead.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedDifferentialHead.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedDifferentialHead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RatedDifferentialHead.Location = New System.Drawing.Point(11, 88)
        Me.LBL_RatedDifferentialHead.Name = "LBL_RatedDifferentialHead"
        Me.LBL_RatedDifferentialHead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedDifferentialHead.Size = New System.Drawing.Size(117, 13)
        Me.LBL_RatedDifferentialHead.TabIndex = 3
        Me.LBL_RatedDifferentialHead.Text = "Rated Differential Head:"
        '
        'LBL_RatedSuctionPressure
        '
        Me.LBL_RatedSuctionPressure.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedSuctionPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedSuctionPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RatedSuctionPressure.Location = New System.Drawing.Point(11, 60)
        Me.LBL_RatedSuctionPressure.Name = "LBL_RatedSuctionPressure"
        Me.LBL_RatedSuctionPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedSuctionPressure.Size = New System.Drawing.Size(117, 13)
        Me.LBL_RatedSuctionPressure.TabIndex = 1
        Me.LBL_RatedSuctionPressure.Text = "Rated Suction Pressure:"
        '
        'LBL_MaxSuctionPressure
        '
        Me.LBL_MaxSuctionPressure.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxSuctionPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxSuctionPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxSuctionPressure.Location = New System.Drawing.Point(11, 253)
        Me.LBL_MaxSuctionPressure.Name = "LBL_MaxSuctionPressure"
        Me.LBL_MaxSuctionPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxSuctionPressure.Size = New System.Drawing.Size(117, 13)
        Me.LBL_MaxSuctionPressure.TabIndex = 12
        Me.LBL_MaxSuctionPressure.Text = "Max Suction Pressure:"
        '
        'LBL_RatedSuctionPressureData
        '
        Me.LBL_RatedSuctionPressureData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedSuctionPressureData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedSuctionPressureData.ForeColor = System.Drawing.Color.Red
        Me.LBL_RatedSuctionPressureData.Location = New System.Drawing.Point(154, 60)
        Me.LBL_RatedSuctionPressureData.Name = "LBL_RatedSuctionPressureData"
        Me.LBL_RatedSuctionPressureData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedSuctionPressureData.Size = New System.Drawing.Size(133, 13)
        Me.LBL_RatedSuctionPressureData.TabIndex = 2
        Me.LBL_RatedSuctionPressureData.Text = "Unspecified"
        '
        'LBL_MaxSuctionPressureData
        '
        Me.LBL_MaxSuctionPressureData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxSuctionPressureData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxSuctionPressureData.ForeColor = System.Drawing.Color.Red
        Me.LBL_MaxSuctionPressureData.Location = New System.Drawing.Point(170, 253)
        Me.LBL_MaxSuctionPressureData.Name = "LBL_MaxSuctionPressureData"
        Me.LBL_MaxSuctionPressureData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxSuctionPressureData.Size = New System.Drawing.Size(133, 13)
        Me.LBL_MaxSuctionPressureData.TabIndex = 13
        Me.LBL_MaxSuctionPressureData.Text = "Unspecified"
        '
        'LBL_RatedDifferentialHeadData
        '
        Me.LBL_RatedDifferentialHeadData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedDifferentialHeadData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedDifferentialHeadData.ForeColor = System.Drawing.Color.Red
        Me.LBL_RatedDifferentialHeadData.Location = New System.Drawing.Point(154, 88)
        Me.LBL_RatedDifferentialHeadData.Name = "LBL_RatedDifferentialHeadData"
        Me.LBL_RatedDifferentialHeadData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedDifferentialHeadData.Size = New System.Drawing.Size(133, 13)
        Me.LBL_RatedDifferentialHeadData.TabIndex = 4
        Me.LBL_RatedDifferentialHeadData.Text = "Unspecified"
        '
        'LBL_RatedHydraulicPowerData
        '
        Me.LBL_RatedHydraulicPowerData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedHydraulicPowerData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedHydraulicPowerData.ForeColor = System.Drawing.Color.Red
        Me.LBL_RatedHydraulicPowerData.Location = New System.Drawing.Point(154, 115)
        Me.LBL_RatedHydraulicPowerData.Name = "LBL_RatedHydraulicPowerData"
        Me.LBL_RatedHydraulicPowerData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedHydraulicPowerData.Size = New System.Drawing.Size(133, 13)
        Me.LBL_RatedHydraulicPowerData.TabIndex = 6
        Me.LBL_RatedHydraulicPowerData.Text = "Unspecified"
        '
        'LBL_RatedNPSHAData
        '
        Me.LBL_RatedNPSHAData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RatedNPSHAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatedNPSHAData.ForeColor = System.Drawing.Color.Red
        Me.LBL_RatedNPSHAData.Location = New System.Drawing.Point(154, 142)
        Me.LBL_RatedNPSHAData.Name = "LBL_RatedNPSHAData"
        Me.LBL_RatedNPSHAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatedNPSHAData.Size = New System.Drawing.Size(133, 13)
        Me.LBL_RatedNPSHAData.TabIndex = 8
        Me.LBL_RatedNPSHAData.Text = "Unspecified"
        '
        'BTN_ImportPumpData
        '
        Me.BTN_ImportPumpData.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ImportPumpData.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ImportPumpData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ImportPumpData.Location = New System.Drawing.Point(15, 22)
        Me.BTN_ImportPumpData.Name = "BTN_ImportPumpData"
        Me.BTN_ImportPumpData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ImportPumpData.Size = New System.Drawing.Size(134, 23)
        Me.BTN_ImportPumpData.TabIndex = 1
        Me.BTN_ImportPumpData.Text = "&Select Pump Datasheet..."
        Me.BTN_ImportPumpData.UseVisualStyleBackColor = False
        '
        'CMB_SelectPump
        '
        Me.CMB_SelectPump.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SelectPump.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SelectPump.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SelectPump.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SelectPump.Location = New System.Drawing.Point(17, 87)
        Me.CMB_SelectPump.Name = "CMB_SelectPump"
        Me.CMB_SelectPump.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SelectPump.Size = New System.Drawing.Size(301, 21)
        Me.CMB_SelectPump.TabIndex = 4
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Location = New System.Drawing.Point(521, 495)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(89, 23)
        Me.BTN_Cancel.TabIndex = 7
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'LBL_PumpDatasheetFile
        '
        Me.LBL_PumpDatasheetFile.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PumpDatasheetFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PumpDatasheetFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PumpDatasheetFile.Location = New System.Drawing.Point(158, 21)
        Me.LBL_PumpDatasheetFile.Name = "LBL_PumpDatasheetFile"
        Me.LBL_PumpDatasheetFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PumpDatasheetFile.Size = New System.Drawing.Size(124, 13)
        Me.LBL_PumpDatasheetFile.TabIndex = 1
        Me.LBL_PumpDatasheetFile.Text = "Pump Datasheet Loaded:"
        '
        'LBL_PumpDatasheetFilename
        '
        Me.LBL_PumpDatasheetFilename.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PumpDatasheetFilename.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PumpDatasheetFilename.ForeColor = System.Drawing.Color.Red
        Me.LBL_PumpDatasheetFilename.Location = New System.Drawing.Point(159, 39)
        Me.LBL_PumpDatasheetFilename.Name = "LBL_PumpDatasheetFilename"
        Me.LBL_PumpDatasheetFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PumpDatasheetFilename.Size = New System.Drawing.Size(453, 13)
        Me.LBL_PumpDatasheetFilename.TabIndex = 2
        Me.LBL_PumpDatasheetFilename.Text = "None"
        '
        'LBL_BasisPumpFromModel
        '
        Me.LBL_BasisPumpFromModel.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_BasisPumpFromModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_BasisPumpFromModel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_BasisPumpFromModel.Location = New System.Drawing.Point(17, 70)
        Me.LBL_BasisPumpFromModel.Name = "LBL_BasisPumpFromModel"
        Me.LBL_BasisPumpFromModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_BasisPumpFromModel.Size = New System.Drawing.Size(188, 13)
        Me.LBL_BasisPumpFromModel.TabIndex = 3
        Me.LBL_BasisPumpFromModel.Text = "Selected &Pump:"
        '
        'AEXDataTransferForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(633, 534)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.TAB_AEXPumpData)
        Me.Controls.Add(Me.BTN_ImportPumpData)
        Me.Controls.Add(Me.CMB_SelectPump)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.LBL_PumpDatasheetFile)
        Me.Controls.Add(Me.LBL_PumpDatasheetFilename)
        Me.Controls.Add(Me.LBL_BasisPumpFromModel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AEXDataTransferForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "AEX Pump Datasheet Transfer"
        CType(Me.TAB_AEXPumpData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_AEXPumpData.ResumeLayout(False)
        Me.TAB_Import.ResumeLayout(False)
        Me.FRM_DatasheetImport.ResumeLayout(False)
        Me.FRM_AnalysisCase.ResumeLayout(False)
        Me.TAB_Export.ResumeLayout(False)
        Me.FRM_PumpDatasheetExportData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
