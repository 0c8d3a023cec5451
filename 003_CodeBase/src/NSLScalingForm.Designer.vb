Partial Class NSLScalingForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim title1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle
        Dim title2 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle
        Dim title3 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle
        Me.TAB_Data = New System.Windows.Forms.TabControl
        Me.TAB_RawData = New System.Windows.Forms.TabPage
        Me.BTN_EditGrid = New CodeBase.RENVEVIAButtonSplit
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.mClearRawData = New System.Windows.Forms.ToolStripMenuItem
        Me.mClear = New System.Windows.Forms.ToolStripMenuItem
        Me.mImport = New System.Windows.Forms.ToolStripMenuItem
        Me.mCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mChangeMaxDataPoints = New System.Windows.Forms.ToolStripMenuItem
        Me.BTN_Graph = New System.Windows.Forms.Button
        Me.CHK_Turbulent = New System.Windows.Forms.CheckBox
        Me.BTN_AllLaminar = New System.Windows.Forms.Button
        Me.GRD_Data = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.FRM_BaseMaterial = New System.Windows.Forms.GroupBox
        Me.TXT_InnerDiameter = New System.Windows.Forms.TextBox
        Me.LBL_PipeID = New System.Windows.Forms.Label
        Me.LBL_Type = New System.Windows.Forms.Label
        Me.LBL_Size = New System.Windows.Forms.Label
        Me.LBL_Material = New System.Windows.Forms.Label
        Me.CMB_InnerDiameterUnits = New CodeBase.AFTComboBox
        Me.CMB_Type = New CodeBase.AFTComboBox
        Me.CMB_Size = New CodeBase.AFTComboBox
        Me.CMB_Material = New CodeBase.AFTComboBox
        Me.TAB_Graph = New System.Windows.Forms.TabPage
        Me.LBL_DensityWarning = New System.Windows.Forms.Label
        Me.LBL_GraphTransitionNote = New System.Windows.Forms.Label
        Me.CHK_CrossPlotCorrelation = New System.Windows.Forms.CheckBox
        Me.BTN_UpdateGraph = New System.Windows.Forms.Button
        Me.CHK_ScaleupPlots = New System.Windows.Forms.CheckBox
        Me.BTN_CustomGraph = New System.Windows.Forms.Button
        Me.BTN_PrintGraph = New System.Windows.Forms.Button
        Me.BTN_CopyXYData = New System.Windows.Forms.Button
        Me.OPT_GraphType_Log = New System.Windows.Forms.RadioButton
        Me.OPT_GraphType_Linear = New System.Windows.Forms.RadioButton
        Me.GRA_Curve = New CodeBase.RENVEVIAGraph
        Me.FRM_ScaleupPlots = New System.Windows.Forms.GroupBox
        Me.FRM_SecondMaterial = New System.Windows.Forms.Panel
        Me.TXT_GraphID = New System.Windows.Forms.TextBox
        Me.LBL_GraphPipeID = New System.Windows.Forms.Label
        Me.LBL_GraphPipeType = New System.Windows.Forms.Label
        Me.LBL_GraphPipeSize = New System.Windows.Forms.Label
        Me.LBL_GraphPipeMaterial = New System.Windows.Forms.Label
        Me.CMB_GraphIDUnits = New CodeBase.AFTComboBox
        Me.CMB_GraphPipeType = New CodeBase.AFTComboBox
        Me.CMB_GraphPipeSize = New CodeBase.AFTComboBox
        Me.CMB_GraphPipeMaterial = New CodeBase.AFTComboBox
        Me.OPT_PlotScaleUp_Single = New System.Windows.Forms.RadioButton
        Me.OPT_PlotScaleUp_Multiple = New System.Windows.Forms.RadioButton
        Me.FRM_CrossPlotCorrelation = New System.Windows.Forms.GroupBox
        Me.OPT_CrossPlotCorrelation_Bingham = New System.Windows.Forms.RadioButton
        Me.OPT_CrossPlotCorrelation_Power = New System.Windows.Forms.RadioButton
        Me.FRM_GraphParameters = New System.Windows.Forms.GroupBox
        Me.OPT_GraphParameter_Other = New System.Windows.Forms.RadioButton
        Me.OPT_GraphParameter_Tau = New System.Windows.Forms.RadioButton
        Me.OPT_GraphParameter_Jm = New System.Windows.Forms.RadioButton
        Me.LBL_SlurryPressureParameter = New System.Windows.Forms.Label
        Me.LBL_SlurryFlowParameter = New System.Windows.Forms.Label
        Me.CMB_YUnits = New CodeBase.AFTComboBox
        Me.CMB_XUnits = New CodeBase.AFTComboBox
        Me.CMB_SlurryPressureParameter = New CodeBase.AFTComboBox
        Me.CMB_SlurryFlowParameter = New CodeBase.AFTComboBox
        Me.BTN_Help = New System.Windows.Forms.Button
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.BTN_OK = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TAB_Data.SuspendLayout()
        Me.TAB_RawData.SuspendLayout()
        Me.mEditGrid.SuspendLayout()
        CType(Me.GRD_Data, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_BaseMaterial.SuspendLayout()
        Me.TAB_Graph.SuspendLayout()
        CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_ScaleupPlots.SuspendLayout()
        Me.FRM_SecondMaterial.SuspendLayout()
        Me.FRM_CrossPlotCorrelation.SuspendLayout()
        Me.FRM_GraphParameters.SuspendLayout()
        Me.SuspendLayout()
        'TAB_Data
        Me.TAB_Data.Controls.Add(Me.TAB_RawData)
        Me.TAB_Data.Controls.Add(Me.TAB_Graph)
        Me.TAB_Data.Location = New System.Drawing.Point(12, 12)
        Me.TAB_Data.Name = "TAB_Data"
        Me.TAB_Data.SelectedIndex = 0
        Me.TAB_Data.Size = New System.Drawing.Size(693, 559)
        Me.TAB_Data.TabIndex = 0
        'TAB_RawData
        Me.TAB_RawData.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_RawData.Controls.Add(Me.BTN_EditGrid)
        Me.TAB_RawData.Controls.Add(Me.BTN_Graph)
        Me.TAB_RawData.Controls.Add(Me.CHK_Turbulent)
        Me.TAB_RawData.Controls.Add(Me.BTN_AllLaminar)
        Me.TAB_RawData.Controls.Add(Me.GRD_Data)
        Me.TAB_RawData.Controls.Add(Me.FRM_BaseMaterial)
        Me.TAB_RawData.Location = New System.Drawing.Point(4, 22)
        Me.TAB_RawData.Name = "TAB_RawData"
        Me.TAB_RawData.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB_RawData.Size = New System.Drawing.Size(685, 533)
        Me.TAB_RawData.TabIndex = 0
        Me.TAB_RawData.Text = "Raw Data"
        'BTN_EditGrid
        Me.BTN_EditGrid.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditGrid.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditGrid.Location = New System.Drawing.Point(16, 507)
        Me.BTN_EditGrid.Name = "BTN_EditGrid"
        Me.BTN_EditGrid.Size = New System.Drawing.Size(90, 23)
        Me.BTN_EditGrid.SplitMenu = Nothing
        Me.BTN_EditGrid.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditGrid.TabIndex = 154
        Me.BTN_EditGrid.Text = "          Edit Table"
        Me.BTN_EditGrid.UseVisualStyleBackColor = True
        'mEditGrid
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClearRawData, Me.mClear, Me.mImport, Me.mCopy, Me.ToolStripSeparator1, Me.mChangeMaxDataPoints})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(292, 142)
        'mPaste
        Me.mPaste.Image = My.Resources.Resources.aft16_Paste
        Me.mPaste.Name = "mPaste"
        Me.mPaste.Size = New System.Drawing.Size(291, 22)
        Me.mPaste.Text = "&Paste"
        'mClearRawData
        Me.mClearRawData.Name = "mClearRawData"
        Me.mClearRawData.Size = New System.Drawing.Size(291, 22)
        Me.mClearRawData.Text = "Clear &Raw Data Table"
        'mClear
        Me.mClear.Image = My.Resources.Resources.aft16_Eraser
        Me.mClear.Name = "mClear"
        Me.mClear.Size = New System.Drawing.Size(291, 22)
        Me.mClear.Text = "Clear All Data"
        'mImport
        Me.mImport.Name = "mImport"
        Me.mImport.Size = New System.Drawing.Size(291, 22)
        Me.mImport.Text = "Import From File..."
        'mCopy
        Me.mCopy.Image = My.Resources.Resources.aft16_Copy
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Size = New System.Drawing.Size(291, 22)
        Me.mCopy.Text = "C&opy to Clipboard"
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(288, 6)
        'mChangeMaxDataPoints
        Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
        Me.mChangeMaxDataPoints.Size = New System.Drawing.Size(291, 22)
        Me.mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."
        'BTN_Graph
        Me.BTN_Graph.Image = My.Resources.Resources.aft16_chart_curve
        Me.BTN_Graph.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_Graph.Location = New System.Drawing.Point(601, 489)
        Me.BTN_Graph.Name = "BTN_Graph"
        Me.BTN_Graph.Size = New System.Drawing.Size(78, 39)
        Me.BTN_Graph.TabIndex = 4
        Me.BTN_Graph.Text = "Create Graph"
        Me.BTN_Graph.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_Graph.UseVisualStyleBackColor = True
        'CHK_Turbulent
        Me.CHK_Turbulent.AutoSize = True
        Me.CHK_Turbulent.Location = New System.Drawing.Point(224, 507)
        Me.CHK_Turbulent.Name = "CHK_Turbulent"
        Me.CHK_Turbulent.Size = New System.Drawing.Size(180, 17)
        Me.CHK_Turbulent.TabIndex = 3
        Me.CHK_Turbulent.Text = "All Turbulent After First Turbulent"
        Me.CHK_Turbulent.UseVisualStyleBackColor = True
        'BTN_AllLaminar
        Me.BTN_AllLaminar.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AllLaminar.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AllLaminar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AllLaminar.Location = New System.Drawing.Point(116, 507)
        Me.BTN_AllLaminar.Name = "BTN_AllLaminar"
        Me.BTN_AllLaminar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AllLaminar.Size = New System.Drawing.Size(98, 23)
        Me.BTN_AllLaminar.TabIndex = 2
        Me.BTN_AllLaminar.Text = "Make All Laminar"
        Me.BTN_AllLaminar.UseVisualStyleBackColor = False
        'GRD_Data
        Me.GRD_Data.AutoResize = True
        Me.GRD_Data.Cols = 4
        Me.GRD_Data.ColumnInfo = "4,1,0,0,0,95,Columns:"
        Me.GRD_Data.Editable = Global.C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Data.ExtendLastCol = True
        Me.GRD_Data.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRD_Data.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Data.HighLight = Global.C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_Data.Location = New System.Drawing.Point(16, 174)
        Me.GRD_Data.Name = "GRD_Data"
        Me.GRD_Data.NodeClosedPicture = Nothing
        Me.GRD_Data.NodeOpenPicture = Nothing
        Me.GRD_Data.OutlineCol = -1
        Me.GRD_Data.Rows = 2
        Me.GRD_Data.ShowButtons = Global.C1.Win.C1FlexGrid.ShowButtonsEnum.WhenEditing
        Me.GRD_Data.ShowSortPosition = Global.C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Data.Size = New System.Drawing.Size(427, 330)
        Me.GRD_Data.TabIndex = 5
        Me.GRD_Data.TreeColor = System.Drawing.Color.DarkGray
        'FRM_BaseMaterial
        Me.FRM_BaseMaterial.Controls.Add(Me.TXT_InnerDiameter)
        Me.FRM_BaseMaterial.Controls.Add(Me.LBL_PipeID)
        Me.FRM_BaseMaterial.Controls.Add(Me.LBL_Type)
        Me.FRM_BaseMaterial.Controls.Add(Me.LBL_Size)
        Me.FRM_BaseMaterial.Controls.Add(Me.LBL_Material)
        Me.FRM_BaseMaterial.Controls.Add(Me.CMB_InnerDiameterUnits)
        Me.FRM_BaseMaterial.Controls.Add(Me.CMB_Type)
        Me.FRM_BaseMaterial.Controls.Add(Me.CMB_Size)
        Me.FRM_BaseMaterial.Controls.Add(Me.CMB_Material)
        Me.FRM_BaseMaterial.Location = New System.Drawing.Point(16, 16)
        Me.FRM_BaseMaterial.Name = "FRM_BaseMaterial"
        Me.FRM_BaseMaterial.Size = New System.Drawing.Size(359, 140)
        Me.FRM_BaseMaterial.TabIndex = 0
        Me.FRM_BaseMaterial.TabStop = False
        Me.FRM_BaseMaterial.Text = "Test Pipe Material Data"
        'TXT_InnerDiameter
        Me.TXT_InnerDiameter.Location = New System.Drawing.Point(91, 101)
        Me.TXT_InnerDiameter.Name = "TXT_InnerDiameter"
        Me.TXT_InnerDiameter.Size = New System.Drawing.Size(68, 20)
        Me.TXT_InnerDiameter.TabIndex = 7
        'LBL_PipeID
        Me.LBL_PipeID.AutoSize = True
        Me.LBL_PipeID.Location = New System.Drawing.Point(9, 103)
        Me.LBL_PipeID.Name = "LBL_PipeID"
        Me.LBL_PipeID.Size = New System.Drawing.Size(79, 13)
        Me.LBL_PipeID.TabIndex = 6
        Me.LBL_PipeID.Text = "Inner Diameter:"
        'LBL_Type
        Me.LBL_Type.AutoSize = True
        Me.LBL_Type.Location = New System.Drawing.Point(9, 77)
        Me.LBL_Type.Name = "LBL_Type"
        Me.LBL_Type.Size = New System.Drawing.Size(34, 13)
        Me.LBL_Type.TabIndex = 4
        Me.LBL_Type.Text = "Type:"
        'LBL_Size
        Me.LBL_Size.AutoSize = True
        Me.LBL_Size.Location = New System.Drawing.Point(9, 50)
        Me.LBL_Size.Name = "LBL_Size"
        Me.LBL_Size.Size = New System.Drawing.Size(30, 13)
        Me.LBL_Size.TabIndex = 2
        Me.LBL_Size.Text = "Size:"
        'LBL_Material
        Me.LBL_Material.AutoSize = True
        Me.LBL_Material.Location = New System.Drawing.Point(9, 23)
        Me.LBL_Material.Name = "LBL_Material"
        Me.LBL_Material.Size = New System.Drawing.Size(47, 13)
        Me.LBL_Material.TabIndex = 0
        Me.LBL_Material.Text = "Material:"
        'CMB_InnerDiameterUnits
        Me.CMB_InnerDiameterUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_InnerDiameterUnits.FormattingEnabled = True
        Me.CMB_InnerDiameterUnits.Location = New System.Drawing.Point(164, 100)
        Me.CMB_InnerDiameterUnits.Name = "CMB_InnerDiameterUnits"
        Me.CMB_InnerDiameterUnits.Size = New System.Drawing.Size(178, 21)
        Me.CMB_InnerDiameterUnits.TabIndex = 8
        'CMB_Type
        Me.CMB_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Type.FormattingEnabled = True
        Me.CMB_Type.Location = New System.Drawing.Point(179, 73)
        Me.CMB_Type.Name = "CMB_Type"
        Me.CMB_Type.Size = New System.Drawing.Size(163, 21)
        Me.CMB_Type.TabIndex = 5
        'CMB_Size
        Me.CMB_Size.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Size.FormattingEnabled = True
        Me.CMB_Size.Location = New System.Drawing.Point(179, 46)
        Me.CMB_Size.Name = "CMB_Size"
        Me.CMB_Size.Size = New System.Drawing.Size(163, 21)
        Me.CMB_Size.TabIndex = 3
        'CMB_Material
        Me.CMB_Material.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Material.FormattingEnabled = True
        Me.CMB_Material.Location = New System.Drawing.Point(164, 19)
        Me.CMB_Material.Name = "CMB_Material"
        Me.CMB_Material.Size = New System.Drawing.Size(178, 21)
        Me.CMB_Material.Sorted = True
        Me.CMB_Material.TabIndex = 1
        'TAB_Graph
        Me.TAB_Graph.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Graph.Controls.Add(Me.LBL_DensityWarning)
        Me.TAB_Graph.Controls.Add(Me.LBL_GraphTransitionNote)
        Me.TAB_Graph.Controls.Add(Me.CHK_CrossPlotCorrelation)
        Me.TAB_Graph.Controls.Add(Me.BTN_UpdateGraph)
        Me.TAB_Graph.Controls.Add(Me.CHK_ScaleupPlots)
        Me.TAB_Graph.Controls.Add(Me.BTN_CustomGraph)
        Me.TAB_Graph.Controls.Add(Me.BTN_PrintGraph)
        Me.TAB_Graph.Controls.Add(Me.BTN_CopyXYData)
        Me.TAB_Graph.Controls.Add(Me.OPT_GraphType_Log)
        Me.TAB_Graph.Controls.Add(Me.OPT_GraphType_Linear)
        Me.TAB_Graph.Controls.Add(Me.GRA_Curve)
        Me.TAB_Graph.Controls.Add(Me.FRM_ScaleupPlots)
        Me.TAB_Graph.Controls.Add(Me.FRM_CrossPlotCorrelation)
        Me.TAB_Graph.Controls.Add(Me.FRM_GraphParameters)
        Me.TAB_Graph.Location = New System.Drawing.Point(4, 22)
        Me.TAB_Graph.Name = "TAB_Graph"
        Me.TAB_Graph.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB_Graph.Size = New System.Drawing.Size(685, 533)
        Me.TAB_Graph.TabIndex = 1
        Me.TAB_Graph.Text = "Graph"
        Me.TAB_Graph.ToolTipText = "Graph"
        'LBL_DensityWarning
        Me.LBL_DensityWarning.AutoSize = True
        Me.LBL_DensityWarning.ForeColor = System.Drawing.Color.Red
        Me.LBL_DensityWarning.Location = New System.Drawing.Point(138, 514)
        Me.LBL_DensityWarning.Name = "LBL_DensityWarning"
        Me.LBL_DensityWarning.Size = New System.Drawing.Size(221, 13)
        Me.LBL_DensityWarning.TabIndex = 67
        Me.LBL_DensityWarning.Text = "Density assumed to be constant for all curves"
        'LBL_GraphTransitionNote
        Me.LBL_GraphTransitionNote.AutoSize = True
        Me.LBL_GraphTransitionNote.ForeColor = System.Drawing.Color.Red
        Me.LBL_GraphTransitionNote.Location = New System.Drawing.Point(139, 499)
        Me.LBL_GraphTransitionNote.Name = "LBL_GraphTransitionNote"
        Me.LBL_GraphTransitionNote.Size = New System.Drawing.Size(302, 13)
        Me.LBL_GraphTransitionNote.TabIndex = 66
        Me.LBL_GraphTransitionNote.Text = "X on data points denotes extra data point at turbulent transition"
        'CHK_CrossPlotCorrelation
        Me.CHK_CrossPlotCorrelation.AutoSize = True
        Me.CHK_CrossPlotCorrelation.Location = New System.Drawing.Point(24, 134)
        Me.CHK_CrossPlotCorrelation.Name = "CHK_CrossPlotCorrelation"
        Me.CHK_CrossPlotCorrelation.Size = New System.Drawing.Size(234, 17)
        Me.CHK_CrossPlotCorrelation.TabIndex = 21
        Me.CHK_CrossPlotCorrelation.Text = "Cross-Plot Correlation for Test Pipe Diameter"
        Me.CHK_CrossPlotCorrelation.UseVisualStyleBackColor = True
        'BTN_UpdateGraph
        Me.BTN_UpdateGraph.Location = New System.Drawing.Point(577, 495)
        Me.BTN_UpdateGraph.Name = "BTN_UpdateGraph"
        Me.BTN_UpdateGraph.Size = New System.Drawing.Size(94, 25)
        Me.BTN_UpdateGraph.TabIndex = 65
        Me.BTN_UpdateGraph.Text = "Update Graph"
        Me.BTN_UpdateGraph.UseVisualStyleBackColor = True
        'CHK_ScaleupPlots
        Me.CHK_ScaleupPlots.AutoSize = True
        Me.CHK_ScaleupPlots.Location = New System.Drawing.Point(309, 18)
        Me.CHK_ScaleupPlots.Name = "CHK_ScaleupPlots"
        Me.CHK_ScaleupPlots.Size = New System.Drawing.Size(156, 17)
        Me.CHK_ScaleupPlots.TabIndex = 0
        Me.CHK_ScaleupPlots.Text = "Cross-Plot Scale-Up Curves"
        Me.CHK_ScaleupPlots.UseVisualStyleBackColor = True
        'BTN_CustomGraph
        Me.BTN_CustomGraph.Image = My.Resources.Resources.aft16_chart_curve_edit
        Me.BTN_CustomGraph.Location = New System.Drawing.Point(546, 494)
        Me.BTN_CustomGraph.Name = "BTN_CustomGraph"
        Me.BTN_CustomGraph.Size = New System.Drawing.Size(25, 25)
        Me.BTN_CustomGraph.TabIndex = 64
        Me.ToolTip1.SetToolTip(Me.BTN_CustomGraph, "Format Graph")
        Me.BTN_CustomGraph.UseVisualStyleBackColor = True
        'BTN_PrintGraph
        Me.BTN_PrintGraph.Image = My.Resources.Resources.aft16_Print
        Me.BTN_PrintGraph.Location = New System.Drawing.Point(521, 494)
        Me.BTN_PrintGraph.Name = "BTN_PrintGraph"
        Me.BTN_PrintGraph.Size = New System.Drawing.Size(25, 25)
        Me.BTN_PrintGraph.TabIndex = 63
        Me.ToolTip1.SetToolTip(Me.BTN_PrintGraph, "Print Graph")
        Me.BTN_PrintGraph.UseVisualStyleBackColor = True
        'BTN_CopyXYData
        Me.BTN_CopyXYData.Image = My.Resources.Resources.aft16_database_copy
        Me.BTN_CopyXYData.Location = New System.Drawing.Point(496, 494)
        Me.BTN_CopyXYData.Name = "BTN_CopyXYData"
        Me.BTN_CopyXYData.Size = New System.Drawing.Size(25, 25)
        Me.BTN_CopyXYData.TabIndex = 62
        Me.ToolTip1.SetToolTip(Me.BTN_CopyXYData, "Copy X-Y Data")
        Me.BTN_CopyXYData.UseVisualStyleBackColor = True
        'OPT_GraphType_Log
        Me.OPT_GraphType_Log.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_GraphType_Log.AutoSize = True
        Me.OPT_GraphType_Log.Location = New System.Drawing.Point(63, 494)
        Me.OPT_GraphType_Log.Name = "OPT_GraphType_Log"
        Me.OPT_GraphType_Log.Size = New System.Drawing.Size(71, 23)
        Me.OPT_GraphType_Log.TabIndex = 61
        Me.OPT_GraphType_Log.TabStop = True
        Me.OPT_GraphType_Log.Tag = "1"
        Me.OPT_GraphType_Log.Text = "Logarithmic"
        Me.OPT_GraphType_Log.UseVisualStyleBackColor = True
        'OPT_GraphType_Linear
        Me.OPT_GraphType_Linear.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_GraphType_Linear.AutoSize = True
        Me.OPT_GraphType_Linear.Location = New System.Drawing.Point(18, 494)
        Me.OPT_GraphType_Linear.Name = "OPT_GraphType_Linear"
        Me.OPT_GraphType_Linear.Size = New System.Drawing.Size(46, 23)
        Me.OPT_GraphType_Linear.TabIndex = 60
        Me.OPT_GraphType_Linear.TabStop = True
        Me.OPT_GraphType_Linear.Tag = "0"
        Me.OPT_GraphType_Linear.Text = "Linear"
        Me.OPT_GraphType_Linear.UseVisualStyleBackColor = True
        'GRA_Curve
        Me.GRA_Curve.AutoLayout = False
        Me.GRA_Curve.BackColor = System.Drawing.SystemColors.Window
        Me.GRA_Curve.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GRA_Curve.Legend.Name = "Default Legend"
        Me.GRA_Curve.Location = New System.Drawing.Point(18, 211)
        Me.GRA_Curve.Name = "GRA_Curve"
        Me.GRA_Curve.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.GRA_Curve.Size = New System.Drawing.Size(653, 285)
        Me.GRA_Curve.TabIndex = 59
        title1.Text = ""
        title2.Text = ""
        title3.Text = ""
        Me.GRA_Curve.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {title1, title2, title3})
        'FRM_ScaleupPlots
        Me.FRM_ScaleupPlots.Controls.Add(Me.FRM_SecondMaterial)
        Me.FRM_ScaleupPlots.Controls.Add(Me.OPT_PlotScaleUp_Single)
        Me.FRM_ScaleupPlots.Controls.Add(Me.OPT_PlotScaleUp_Multiple)
        Me.FRM_ScaleupPlots.Location = New System.Drawing.Point(299, 19)
        Me.FRM_ScaleupPlots.Name = "FRM_ScaleupPlots"
        Me.FRM_ScaleupPlots.Size = New System.Drawing.Size(372, 186)
        Me.FRM_ScaleupPlots.TabIndex = 2
        Me.FRM_ScaleupPlots.TabStop = False
        'FRM_SecondMaterial
        Me.FRM_SecondMaterial.Controls.Add(Me.TXT_GraphID)
        Me.FRM_SecondMaterial.Controls.Add(Me.LBL_GraphPipeID)
        Me.FRM_SecondMaterial.Controls.Add(Me.LBL_GraphPipeType)
        Me.FRM_SecondMaterial.Controls.Add(Me.LBL_GraphPipeSize)
        Me.FRM_SecondMaterial.Controls.Add(Me.LBL_GraphPipeMaterial)
        Me.FRM_SecondMaterial.Controls.Add(Me.CMB_GraphIDUnits)
        Me.FRM_SecondMaterial.Controls.Add(Me.CMB_GraphPipeType)
        Me.FRM_SecondMaterial.Controls.Add(Me.CMB_GraphPipeSize)
        Me.FRM_SecondMaterial.Controls.Add(Me.CMB_GraphPipeMaterial)
        Me.FRM_SecondMaterial.Location = New System.Drawing.Point(14, 63)
        Me.FRM_SecondMaterial.Name = "FRM_SecondMaterial"
        Me.FRM_SecondMaterial.Size = New System.Drawing.Size(357, 121)
        Me.FRM_SecondMaterial.TabIndex = 21
        'TXT_GraphID
        Me.TXT_GraphID.Location = New System.Drawing.Point(95, 87)
        Me.TXT_GraphID.Name = "TXT_GraphID"
        Me.TXT_GraphID.Size = New System.Drawing.Size(68, 20)
        Me.TXT_GraphID.TabIndex = 20
        'LBL_GraphPipeID
        Me.LBL_GraphPipeID.AutoSize = True
        Me.LBL_GraphPipeID.Location = New System.Drawing.Point(15, 89)
        Me.LBL_GraphPipeID.Name = "LBL_GraphPipeID"
        Me.LBL_GraphPipeID.Size = New System.Drawing.Size(79, 13)
        Me.LBL_GraphPipeID.TabIndex = 19
        Me.LBL_GraphPipeID.Text = "Inner Diameter:"
        'LBL_GraphPipeType
        Me.LBL_GraphPipeType.AutoSize = True
        Me.LBL_GraphPipeType.Location = New System.Drawing.Point(15, 63)
        Me.LBL_GraphPipeType.Name = "LBL_GraphPipeType"
        Me.LBL_GraphPipeType.Size = New System.Drawing.Size(34, 13)
        Me.LBL_GraphPipeType.TabIndex = 18
        Me.LBL_GraphPipeType.Text = "Type:"
        'LBL_GraphPipeSize
        Me.LBL_GraphPipeSize.AutoSize = True
        Me.LBL_GraphPipeSize.Location = New System.Drawing.Point(15, 36)
        Me.LBL_GraphPipeSize.Name = "LBL_GraphPipeSize"
        Me.LBL_GraphPipeSize.Size = New System.Drawing.Size(30, 13)
        Me.LBL_GraphPipeSize.TabIndex = 17
        Me.LBL_GraphPipeSize.Text = "Size:"
        'LBL_GraphPipeMaterial
        Me.LBL_GraphPipeMaterial.AutoSize = True
        Me.LBL_GraphPipeMaterial.Location = New System.Drawing.Point(15, 9)
        Me.LBL_GraphPipeMaterial.Name = "LBL_GraphPipeMaterial"
        Me.LBL_GraphPipeMaterial.Size = New System.Drawing.Size(47, 13)
        Me.LBL_GraphPipeMaterial.TabIndex = 16
        Me.LBL_GraphPipeMaterial.Text = "Material:"
        'CMB_GraphIDUnits
        Me.CMB_GraphIDUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GraphIDUnits.FormattingEnabled = True
        Me.CMB_GraphIDUnits.Location = New System.Drawing.Point(168, 86)
        Me.CMB_GraphIDUnits.Name = "CMB_GraphIDUnits"
        Me.CMB_GraphIDUnits.Size = New System.Drawing.Size(178, 21)
        Me.CMB_GraphIDUnits.TabIndex = 15
        'CMB_GraphPipeType
        Me.CMB_GraphPipeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GraphPipeType.FormattingEnabled = True
        Me.CMB_GraphPipeType.Location = New System.Drawing.Point(183, 59)
        Me.CMB_GraphPipeType.Name = "CMB_GraphPipeType"
        Me.CMB_GraphPipeType.Size = New System.Drawing.Size(163, 21)
        Me.CMB_GraphPipeType.TabIndex = 14
        'CMB_GraphPipeSize
        Me.CMB_GraphPipeSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GraphPipeSize.FormattingEnabled = True
        Me.CMB_GraphPipeSize.Location = New System.Drawing.Point(183, 32)
        Me.CMB_GraphPipeSize.Name = "CMB_GraphPipeSize"
        Me.CMB_GraphPipeSize.Size = New System.Drawing.Size(163, 21)
        Me.CMB_GraphPipeSize.TabIndex = 13
        'CMB_GraphPipeMaterial
        Me.CMB_GraphPipeMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GraphPipeMaterial.FormattingEnabled = True
        Me.CMB_GraphPipeMaterial.Location = New System.Drawing.Point(168, 5)
        Me.CMB_GraphPipeMaterial.Name = "CMB_GraphPipeMaterial"
        Me.CMB_GraphPipeMaterial.Size = New System.Drawing.Size(178, 21)
        Me.CMB_GraphPipeMaterial.Sorted = True
        Me.CMB_GraphPipeMaterial.TabIndex = 12
        'OPT_PlotScaleUp_Single
        Me.OPT_PlotScaleUp_Single.AutoSize = True
        Me.OPT_PlotScaleUp_Single.Location = New System.Drawing.Point(19, 42)
        Me.OPT_PlotScaleUp_Single.Name = "OPT_PlotScaleUp_Single"
        Me.OPT_PlotScaleUp_Single.Size = New System.Drawing.Size(192, 17)
        Me.OPT_PlotScaleUp_Single.TabIndex = 11
        Me.OPT_PlotScaleUp_Single.TabStop = True
        Me.OPT_PlotScaleUp_Single.Tag = "1"
        Me.OPT_PlotScaleUp_Single.Text = "Plot a Curver For Specific Pipe Size"
        Me.OPT_PlotScaleUp_Single.UseVisualStyleBackColor = True
        'OPT_PlotScaleUp_Multiple
        Me.OPT_PlotScaleUp_Multiple.AutoSize = True
        Me.OPT_PlotScaleUp_Multiple.Location = New System.Drawing.Point(19, 22)
        Me.OPT_PlotScaleUp_Multiple.Name = "OPT_PlotScaleUp_Multiple"
        Me.OPT_PlotScaleUp_Multiple.Size = New System.Drawing.Size(284, 17)
        Me.OPT_PlotScaleUp_Multiple.TabIndex = 10
        Me.OPT_PlotScaleUp_Multiple.TabStop = True
        Me.OPT_PlotScaleUp_Multiple.Tag = "0"
        Me.OPT_PlotScaleUp_Multiple.Text = "Plot a Curve for Each Pipe Size In This Model (10 Max)"
        Me.OPT_PlotScaleUp_Multiple.UseVisualStyleBackColor = True
        'FRM_CrossPlotCorrelation
        Me.FRM_CrossPlotCorrelation.Controls.Add(Me.OPT_CrossPlotCorrelation_Bingham)
        Me.FRM_CrossPlotCorrelation.Controls.Add(Me.OPT_CrossPlotCorrelation_Power)
        Me.FRM_CrossPlotCorrelation.Location = New System.Drawing.Point(18, 135)
        Me.FRM_CrossPlotCorrelation.Name = "FRM_CrossPlotCorrelation"
        Me.FRM_CrossPlotCorrelation.Size = New System.Drawing.Size(266, 68)
        Me.FRM_CrossPlotCorrelation.TabIndex = 1
        Me.FRM_CrossPlotCorrelation.TabStop = False
        'OPT_CrossPlotCorrelation_Bingham
        Me.OPT_CrossPlotCorrelation_Bingham.AutoSize = True
        Me.OPT_CrossPlotCorrelation_Bingham.Location = New System.Drawing.Point(20, 41)
        Me.OPT_CrossPlotCorrelation_Bingham.Name = "OPT_CrossPlotCorrelation_Bingham"
        Me.OPT_CrossPlotCorrelation_Bingham.Size = New System.Drawing.Size(100, 17)
        Me.OPT_CrossPlotCorrelation_Bingham.TabIndex = 23
        Me.OPT_CrossPlotCorrelation_Bingham.TabStop = True
        Me.OPT_CrossPlotCorrelation_Bingham.Tag = "1"
        Me.OPT_CrossPlotCorrelation_Bingham.Text = "Bingham Plastic"
        Me.OPT_CrossPlotCorrelation_Bingham.UseVisualStyleBackColor = True
        'OPT_CrossPlotCorrelation_Power
        Me.OPT_CrossPlotCorrelation_Power.AutoSize = True
        Me.OPT_CrossPlotCorrelation_Power.Location = New System.Drawing.Point(20, 21)
        Me.OPT_CrossPlotCorrelation_Power.Name = "OPT_CrossPlotCorrelation_Power"
        Me.OPT_CrossPlotCorrelation_Power.Size = New System.Drawing.Size(78, 17)
        Me.OPT_CrossPlotCorrelation_Power.TabIndex = 22
        Me.OPT_CrossPlotCorrelation_Power.TabStop = True
        Me.OPT_CrossPlotCorrelation_Power.Tag = "0"
        Me.OPT_CrossPlotCorrelation_Power.Text = "Power Law"
        Me.OPT_CrossPlotCorrelation_Power.UseVisualStyleBackColor = True
        'FRM_GraphParameters
        Me.FRM_GraphParameters.Controls.Add(Me.OPT_GraphParameter_Other)
        Me.FRM_GraphParameters.Controls.Add(Me.OPT_GraphParameter_Tau)
        Me.FRM_GraphParameters.Controls.Add(Me.OPT_GraphParameter_Jm)
        Me.FRM_GraphParameters.Controls.Add(Me.LBL_SlurryPressureParameter)
        Me.FRM_GraphParameters.Controls.Add(Me.LBL_SlurryFlowParameter)
        Me.FRM_GraphParameters.Controls.Add(Me.CMB_YUnits)
        Me.FRM_GraphParameters.Controls.Add(Me.CMB_XUnits)
        Me.FRM_GraphParameters.Controls.Add(Me.CMB_SlurryPressureParameter)
        Me.FRM_GraphParameters.Controls.Add(Me.CMB_SlurryFlowParameter)
        Me.FRM_GraphParameters.Location = New System.Drawing.Point(18, 19)
        Me.FRM_GraphParameters.Name = "FRM_GraphParameters"
        Me.FRM_GraphParameters.Size = New System.Drawing.Size(267, 105)
        Me.FRM_GraphParameters.TabIndex = 0
        Me.FRM_GraphParameters.TabStop = False
        Me.FRM_GraphParameters.Text = "Graph Parameters"
        'OPT_GraphParameter_Other
        Me.OPT_GraphParameter_Other.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_GraphParameter_Other.AutoSize = True
        Me.OPT_GraphParameter_Other.Location = New System.Drawing.Point(181, 17)
        Me.OPT_GraphParameter_Other.Name = "OPT_GraphParameter_Other"
        Me.OPT_GraphParameter_Other.Size = New System.Drawing.Size(43, 23)
        Me.OPT_GraphParameter_Other.TabIndex = 11
        Me.OPT_GraphParameter_Other.TabStop = True
        Me.OPT_GraphParameter_Other.Tag = "2"
        Me.OPT_GraphParameter_Other.Text = "Other"
        Me.OPT_GraphParameter_Other.UseVisualStyleBackColor = True
        'OPT_GraphParameter_Tau
        Me.OPT_GraphParameter_Tau.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_GraphParameter_Tau.AutoSize = True
        Me.OPT_GraphParameter_Tau.Location = New System.Drawing.Point(100, 17)
        Me.OPT_GraphParameter_Tau.Name = "OPT_GraphParameter_Tau"
        Me.OPT_GraphParameter_Tau.Size = New System.Drawing.Size(82, 23)
        Me.OPT_GraphParameter_Tau.TabIndex = 10
        Me.OPT_GraphParameter_Tau.TabStop = True
        Me.OPT_GraphParameter_Tau.Tag = "1"
        Me.OPT_GraphParameter_Tau.Text = "Tau vs. 8V/D"
        Me.OPT_GraphParameter_Tau.UseVisualStyleBackColor = True
        'OPT_GraphParameter_Jm
        Me.OPT_GraphParameter_Jm.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_GraphParameter_Jm.AutoSize = True
        Me.OPT_GraphParameter_Jm.Location = New System.Drawing.Point(14, 17)
        Me.OPT_GraphParameter_Jm.Name = "OPT_GraphParameter_Jm"
        Me.OPT_GraphParameter_Jm.Size = New System.Drawing.Size(87, 23)
        Me.OPT_GraphParameter_Jm.TabIndex = 9
        Me.OPT_GraphParameter_Jm.TabStop = True
        Me.OPT_GraphParameter_Jm.Tag = "0"
        Me.OPT_GraphParameter_Jm.Text = "Jm vs. Velocity"
        Me.OPT_GraphParameter_Jm.UseVisualStyleBackColor = True
        'LBL_SlurryPressureParameter
        Me.LBL_SlurryPressureParameter.AutoSize = True
        Me.LBL_SlurryPressureParameter.Location = New System.Drawing.Point(11, 79)
        Me.LBL_SlurryPressureParameter.Name = "LBL_SlurryPressureParameter"
        Me.LBL_SlurryPressureParameter.Size = New System.Drawing.Size(51, 13)
        Me.LBL_SlurryPressureParameter.TabIndex = 8
        Me.LBL_SlurryPressureParameter.Text = "Pressure:"
        'LBL_SlurryFlowParameter
        Me.LBL_SlurryFlowParameter.AutoSize = True
        Me.LBL_SlurryFlowParameter.Location = New System.Drawing.Point(11, 52)
        Me.LBL_SlurryFlowParameter.Name = "LBL_SlurryFlowParameter"
        Me.LBL_SlurryFlowParameter.Size = New System.Drawing.Size(32, 13)
        Me.LBL_SlurryFlowParameter.TabIndex = 7
        Me.LBL_SlurryFlowParameter.Text = "Flow:"
        'CMB_YUnits
        Me.CMB_YUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_YUnits.FormattingEnabled = True
        Me.CMB_YUnits.Location = New System.Drawing.Point(182, 75)
        Me.CMB_YUnits.Name = "CMB_YUnits"
        Me.CMB_YUnits.Size = New System.Drawing.Size(74, 21)
        Me.CMB_YUnits.TabIndex = 6
        'CMB_XUnits
        Me.CMB_XUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_XUnits.FormattingEnabled = True
        Me.CMB_XUnits.Location = New System.Drawing.Point(182, 48)
        Me.CMB_XUnits.Name = "CMB_XUnits"
        Me.CMB_XUnits.Size = New System.Drawing.Size(74, 21)
        Me.CMB_XUnits.TabIndex = 5
        'CMB_SlurryPressureParameter
        Me.CMB_SlurryPressureParameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SlurryPressureParameter.FormattingEnabled = True
        Me.CMB_SlurryPressureParameter.Location = New System.Drawing.Point(63, 75)
        Me.CMB_SlurryPressureParameter.Name = "CMB_SlurryPressureParameter"
        Me.CMB_SlurryPressureParameter.Size = New System.Drawing.Size(116, 21)
        Me.CMB_SlurryPressureParameter.TabIndex = 4
        'CMB_SlurryFlowParameter
        Me.CMB_SlurryFlowParameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SlurryFlowParameter.FormattingEnabled = True
        Me.CMB_SlurryFlowParameter.Location = New System.Drawing.Point(63, 48)
        Me.CMB_SlurryFlowParameter.Name = "CMB_SlurryFlowParameter"
        Me.CMB_SlurryFlowParameter.Size = New System.Drawing.Size(116, 21)
        Me.CMB_SlurryFlowParameter.TabIndex = 3
        'BTN_Help
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(716, 92)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Help.TabIndex = 3
        Me.BTN_Help.Text = "   &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        'BTN_Cancel
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(716, 62)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Cancel.TabIndex = 2
        Me.BTN_Cancel.Text = "      Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        'BTN_OK
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(716, 32)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(85, 27)
        Me.BTN_OK.TabIndex = 1
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        'NSLScalingForm
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(814, 583)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.TAB_Data)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NSLScalingForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Homogeneous Scale-up"
        Me.TAB_Data.ResumeLayout(False)
        Me.TAB_RawData.ResumeLayout(False)
        Me.TAB_RawData.PerformLayout()
        Me.mEditGrid.ResumeLayout(False)
        CType(Me.GRD_Data, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_BaseMaterial.ResumeLayout(False)
        Me.FRM_BaseMaterial.PerformLayout()
        Me.TAB_Graph.ResumeLayout(False)
        Me.TAB_Graph.PerformLayout()
        CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_ScaleupPlots.ResumeLayout(False)
        Me.FRM_ScaleupPlots.PerformLayout()
        Me.FRM_SecondMaterial.ResumeLayout(False)
        Me.FRM_SecondMaterial.PerformLayout()
        Me.FRM_CrossPlotCorrelation.ResumeLayout(False)
        Me.FRM_CrossPlotCorrelation.PerformLayout()
        Me.FRM_GraphParameters.ResumeLayout(False)
        Me.FRM_GraphParameters.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
