Partial Class SystemPropertiesForm_Fathom
	Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart2()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SystemPropertiesForm_Fathom))
		'TXT_Temperature
		'
		TXT_Temperature.Size = New System.Drawing.Size(77, 20)
		TXT_Temperature.TabIndex = 4
		'
		'OPT_PropertyVariation_Constant
		'
		OPT_PropertyVariation_Constant.BackColor = System.Drawing.SystemColors.Control
		OPT_PropertyVariation_Constant.Cursor = System.Windows.Forms.Cursors.Default
		OPT_PropertyVariation_Constant.ForeColor = System.Drawing.SystemColors.ControlText
		OPT_PropertyVariation_Constant.Location = New System.Drawing.Point(12, 209)
		OPT_PropertyVariation_Constant.Name = "OPT_PropertyVariation_Constant"
		OPT_PropertyVariation_Constant.RightToLeft = System.Windows.Forms.RightToLeft.No
		OPT_PropertyVariation_Constant.Size = New System.Drawing.Size(229, 17)
		OPT_PropertyVariation_Constant.TabIndex = 29
		OPT_PropertyVariation_Constant.TabStop = True
		OPT_PropertyVariation_Constant.Tag = "0"
		OPT_PropertyVariation_Constant.Text = "Constant &Fluid Properties"
		OPT_PropertyVariation_Constant.UseVisualStyleBackColor = False
		'
		'OPT_PropertyVariation_HT
		'
		OPT_PropertyVariation_HT.BackColor = System.Drawing.SystemColors.Control
		OPT_PropertyVariation_HT.Cursor = System.Windows.Forms.Cursors.Default
		OPT_PropertyVariation_HT.ForeColor = System.Drawing.SystemColors.ControlText
		OPT_PropertyVariation_HT.Location = New System.Drawing.Point(12, 248)
		OPT_PropertyVariation_HT.Name = "OPT_PropertyVariation_HT"
		OPT_PropertyVariation_HT.RightToLeft = System.Windows.Forms.RightToLeft.No
		OPT_PropertyVariation_HT.Size = New System.Drawing.Size(275, 17)
		OPT_PropertyVariation_HT.TabIndex = 33
		OPT_PropertyVariation_HT.TabStop = True
		OPT_PropertyVariation_HT.Tag = "2"
		OPT_PropertyVariation_HT.Text = "Heat Transfer &With Energy Balance (Single Fluid)"
		OPT_PropertyVariation_HT.UseVisualStyleBackColor = False
		'
		'OPT_PropertyVariation_Variable
		'
		OPT_PropertyVariation_Variable.BackColor = System.Drawing.SystemColors.Control
		OPT_PropertyVariation_Variable.Cursor = System.Windows.Forms.Cursors.Default
		OPT_PropertyVariation_Variable.ForeColor = System.Drawing.SystemColors.ControlText
		OPT_PropertyVariation_Variable.Location = New System.Drawing.Point(12, 228)
		OPT_PropertyVariation_Variable.Name = "OPT_PropertyVariation_Variable"
		OPT_PropertyVariation_Variable.RightToLeft = System.Windows.Forms.RightToLeft.No
		OPT_PropertyVariation_Variable.Size = New System.Drawing.Size(229, 17)
		OPT_PropertyVariation_Variable.TabIndex = 32
		OPT_PropertyVariation_Variable.TabStop = True
		OPT_PropertyVariation_Variable.Tag = "1"
		OPT_PropertyVariation_Variable.Text = "Var&iable Fluid Properties"
		OPT_PropertyVariation_Variable.UseVisualStyleBackColor = False
		'
		'CHK_ConstantDensity
		'
		CHK_ConstantDensity.BackColor = System.Drawing.SystemColors.Control
		CHK_ConstantDensity.Cursor = System.Windows.Forms.Cursors.Default
		CHK_ConstantDensity.ForeColor = System.Drawing.SystemColors.ControlText
		CHK_ConstantDensity.Location = New System.Drawing.Point(33, 288)
		CHK_ConstantDensity.Name = "CHK_ConstantDensity"
		CHK_ConstantDensity.RightToLeft = System.Windows.Forms.RightToLeft.No
		CHK_ConstantDensity.Size = New System.Drawing.Size(179, 17)
		CHK_ConstantDensity.TabIndex = 38
		CHK_ConstantDensity.Text = "Always Use Constant Density"
		CHK_ConstantDensity.UseVisualStyleBackColor = False
		'
		'TXT_Pressure
		'
		TXT_Pressure.AcceptsReturn = True
		TXT_Pressure.BackColor = System.Drawing.SystemColors.Window
		TXT_Pressure.Cursor = System.Windows.Forms.Cursors.IBeam
		TXT_Pressure.ForeColor = System.Drawing.SystemColors.WindowText
		TXT_Pressure.Location = New System.Drawing.Point(110, 19)
		TXT_Pressure.MaxLength = 0
		TXT_Pressure.Name = "TXT_Pressure"
		TXT_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		TXT_Pressure.Size = New System.Drawing.Size(77, 20)
		TXT_Pressure.TabIndex = 1
		'
		'CMB_PressureUnits
		'
		CMB_PressureUnits.BackColor = System.Drawing.SystemColors.Window
		CMB_PressureUnits.Cursor = System.Windows.Forms.Cursors.Default
		CMB_PressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		CMB_PressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		CMB_PressureUnits.Location = New System.Drawing.Point(189, 19)
		CMB_PressureUnits.Name = "CMB_PressureUnits"
		CMB_PressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		CMB_PressureUnits.Size = New System.Drawing.Size(91, 21)
		CMB_PressureUnits.TabIndex = 2
		'
		'TXT_BulkModulus
		'
		TXT_BulkModulus.AcceptsReturn = True
		TXT_BulkModulus.BackColor = System.Drawing.SystemColors.Window
		TXT_BulkModulus.Cursor = System.Windows.Forms.Cursors.IBeam
		TXT_BulkModulus.ForeColor = System.Drawing.SystemColors.WindowText
		TXT_BulkModulus.Location = New System.Drawing.Point(110, 65)
		TXT_BulkModulus.MaxLength = 0
		TXT_BulkModulus.Name = "TXT_BulkModulus"
		TXT_BulkModulus.RightToLeft = System.Windows.Forms.RightToLeft.No
		TXT_BulkModulus.Size = New System.Drawing.Size(77, 20)
		TXT_BulkModulus.TabIndex = 8
		'
		'CMB_BulkModulusUnits
		'
		CMB_BulkModulusUnits.BackColor = System.Drawing.SystemColors.Window
		CMB_BulkModulusUnits.Cursor = System.Windows.Forms.Cursors.Default
		CMB_BulkModulusUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		CMB_BulkModulusUnits.ForeColor = System.Drawing.SystemColors.WindowText
		CMB_BulkModulusUnits.Location = New System.Drawing.Point(189, 65)
		CMB_BulkModulusUnits.Name = "CMB_BulkModulusUnits"
		CMB_BulkModulusUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		CMB_BulkModulusUnits.Size = New System.Drawing.Size(91, 21)
		CMB_BulkModulusUnits.TabIndex = 9
		'
		'LBL_SlurryHeaderAdv
		'
		LBL_SlurryHeaderAdv.BackColor = System.Drawing.SystemColors.Control
		LBL_SlurryHeaderAdv.Cursor = System.Windows.Forms.Cursors.Default
		LBL_SlurryHeaderAdv.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_SlurryHeaderAdv.Location = New System.Drawing.Point(189, 102)
		LBL_SlurryHeaderAdv.Name = "LBL_SlurryHeaderAdv"
		LBL_SlurryHeaderAdv.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_SlurryHeaderAdv.Size = New System.Drawing.Size(77, 13)
		LBL_SlurryHeaderAdv.TabIndex = 13
		LBL_SlurryHeaderAdv.Text = "Slurry"
		LBL_SlurryHeaderAdv.TextAlign = System.Drawing.ContentAlignment.TopCenter
		LBL_SlurryHeaderAdv.Visible = False
		'
		'LBL_PureFluidHeaderAdv
		'
		LBL_PureFluidHeaderAdv.BackColor = System.Drawing.SystemColors.Control
		LBL_PureFluidHeaderAdv.Cursor = System.Windows.Forms.Cursors.Default
		LBL_PureFluidHeaderAdv.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_PureFluidHeaderAdv.Location = New System.Drawing.Point(110, 102)
		LBL_PureFluidHeaderAdv.Name = "LBL_PureFluidHeaderAdv"
		LBL_PureFluidHeaderAdv.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_PureFluidHeaderAdv.Size = New System.Drawing.Size(77, 13)
		LBL_PureFluidHeaderAdv.TabIndex = 12
		LBL_PureFluidHeaderAdv.Text = "Pure Fluid"
		LBL_PureFluidHeaderAdv.TextAlign = System.Drawing.ContentAlignment.TopCenter
		LBL_PureFluidHeaderAdv.Visible = False
		'
		'LBL_ThermalConductivity
		'
		LBL_ThermalConductivity.AutoSize = True
		LBL_ThermalConductivity.BackColor = System.Drawing.Color.Transparent
		LBL_ThermalConductivity.Cursor = System.Windows.Forms.Cursors.Default
		LBL_ThermalConductivity.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_ThermalConductivity.Location = New System.Drawing.Point(12, 221)
		LBL_ThermalConductivity.Name = "LBL_ThermalConductivity"
		LBL_ThermalConductivity.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_ThermalConductivity.Size = New System.Drawing.Size(68, 13)
		LBL_ThermalConductivity.TabIndex = 48
		LBL_ThermalConductivity.Text = "Conductivity:"
		LBL_ThermalConductivity.Visible = False
		'
		'LBL_SpecificHeat
		'
		LBL_SpecificHeat.AutoSize = True
		LBL_SpecificHeat.BackColor = System.Drawing.Color.Transparent
		LBL_SpecificHeat.Cursor = System.Windows.Forms.Cursors.Default
		LBL_SpecificHeat.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_SpecificHeat.Location = New System.Drawing.Point(12, 199)
		LBL_SpecificHeat.Name = "LBL_SpecificHeat"
		LBL_SpecificHeat.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_SpecificHeat.Size = New System.Drawing.Size(74, 13)
		LBL_SpecificHeat.TabIndex = 26
		LBL_SpecificHeat.Text = "Specific Heat:"
		LBL_SpecificHeat.Visible = False
		'
		'LBL_TempRange
		'
		LBL_TempRange.AutoSize = True
		LBL_TempRange.BackColor = System.Drawing.Color.Transparent
		LBL_TempRange.Cursor = System.Windows.Forms.Cursors.Default
		LBL_TempRange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		LBL_TempRange.Location = New System.Drawing.Point(25, 69)
		LBL_TempRange.Name = "LBL_TempRange"
		LBL_TempRange.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_TempRange.Size = New System.Drawing.Size(0, 13)
		LBL_TempRange.TabIndex = 7
		LBL_TempRange.Visible = False
		'
		'LBL_Temperature
		'
		LBL_Temperature.BackColor = System.Drawing.Color.Transparent
		LBL_Temperature.Cursor = System.Windows.Forms.Cursors.Default
		LBL_Temperature.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_Temperature.Location = New System.Drawing.Point(12, 45)
		LBL_Temperature.Name = "LBL_Temperature"
		LBL_Temperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_Temperature.Size = New System.Drawing.Size(96, 26)
		LBL_Temperature.TabIndex = 3
		LBL_Temperature.Text = "Te&mperature:"
		'
		'LBL_Viscosity
		'
		LBL_Viscosity.BackColor = System.Drawing.Color.Transparent
		LBL_Viscosity.Cursor = System.Windows.Forms.Cursors.Default
		LBL_Viscosity.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_Viscosity.Location = New System.Drawing.Point(12, 142)
		LBL_Viscosity.Name = "LBL_Viscosity"
		LBL_Viscosity.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_Viscosity.Size = New System.Drawing.Size(113, 13)
		LBL_Viscosity.TabIndex = 17
		LBL_Viscosity.Text = "Dynamic &Viscosity:"
		'
		'LBL_Density
		'
		LBL_Density.AutoSize = True
		LBL_Density.BackColor = System.Drawing.Color.Transparent
		LBL_Density.Cursor = System.Windows.Forms.Cursors.Default
		LBL_Density.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_Density.Location = New System.Drawing.Point(12, 120)
		LBL_Density.Name = "LBL_Density"
		LBL_Density.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_Density.Size = New System.Drawing.Size(45, 13)
		LBL_Density.TabIndex = 14
		LBL_Density.Text = "&Density:"
		'
		'LBL_VaporPressure
		'
		LBL_VaporPressure.AutoSize = True
		LBL_VaporPressure.BackColor = System.Drawing.Color.Transparent
		LBL_VaporPressure.Cursor = System.Windows.Forms.Cursors.Default
		LBL_VaporPressure.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_VaporPressure.Location = New System.Drawing.Point(12, 164)
		LBL_VaporPressure.Name = "LBL_VaporPressure"
		LBL_VaporPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_VaporPressure.Size = New System.Drawing.Size(82, 13)
		LBL_VaporPressure.TabIndex = 20
		LBL_VaporPressure.Text = "Vapor Pre&ssure:"
		'
		'LBL_Optional
		'
		LBL_Optional.BackColor = System.Drawing.Color.Transparent
		LBL_Optional.Cursor = System.Windows.Forms.Cursors.Default
		LBL_Optional.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_Optional.Location = New System.Drawing.Point(28, 177)
		LBL_Optional.Name = "LBL_Optional"
		LBL_Optional.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_Optional.Size = New System.Drawing.Size(70, 16)
		LBL_Optional.TabIndex = 23
		LBL_Optional.Text = "(optional)"
		'
		'LBL_Pressure
		'
		LBL_Pressure.BackColor = System.Drawing.Color.Transparent
		LBL_Pressure.Cursor = System.Windows.Forms.Cursors.Default
		LBL_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_Pressure.Location = New System.Drawing.Point(12, 23)
		LBL_Pressure.Name = "LBL_Pressure"
		LBL_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_Pressure.Size = New System.Drawing.Size(76, 13)
		LBL_Pressure.TabIndex = 0
		LBL_Pressure.Text = "&Pressure:"
		'
		'LBL_BulkModulus
		'
		LBL_BulkModulus.BackColor = System.Drawing.Color.Transparent
		LBL_BulkModulus.Cursor = System.Windows.Forms.Cursors.Default
		LBL_BulkModulus.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_BulkModulus.Location = New System.Drawing.Point(12, 69)
		LBL_BulkModulus.Name = "LBL_BulkModulus"
		LBL_BulkModulus.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_BulkModulus.Size = New System.Drawing.Size(114, 13)
		LBL_BulkModulus.TabIndex = 6
		LBL_BulkModulus.Text = "Bulk Modulu&s:"
		'
		'LBL_Optional_BulkModulus
		'
		LBL_Optional_BulkModulus.BackColor = System.Drawing.Color.Transparent
		LBL_Optional_BulkModulus.Cursor = System.Windows.Forms.Cursors.Default
		LBL_Optional_BulkModulus.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_Optional_BulkModulus.Location = New System.Drawing.Point(20, 84)
		LBL_Optional_BulkModulus.Name = "LBL_Optional_BulkModulus"
		LBL_Optional_BulkModulus.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_Optional_BulkModulus.Size = New System.Drawing.Size(138, 16)
		LBL_Optional_BulkModulus.TabIndex = 10
		LBL_Optional_BulkModulus.Text = "(optional for steady-state)"
		'
		'OPT_Database_AFTStandard
		'
		OPT_Database_AFTStandard.BackColor = System.Drawing.SystemColors.Control
		OPT_Database_AFTStandard.Cursor = System.Windows.Forms.Cursors.Default
		OPT_Database_AFTStandard.ForeColor = System.Drawing.SystemColors.ControlText
		OPT_Database_AFTStandard.Location = New System.Drawing.Point(15, 34)
		OPT_Database_AFTStandard.Name = "OPT_Database_AFTStandard"
		OPT_Database_AFTStandard.RightToLeft = System.Windows.Forms.RightToLeft.No
		OPT_Database_AFTStandard.Size = New System.Drawing.Size(120, 17)
		OPT_Database_AFTStandard.TabIndex = 3
		OPT_Database_AFTStandard.TabStop = True
		OPT_Database_AFTStandard.Tag = "1"
		OPT_Database_AFTStandard.Text = "RENVEVIA Sta&ndard"
		OPT_Database_AFTStandard.UseVisualStyleBackColor = False
		'
		'OPT_Database_Unspecified
		'
		OPT_Database_Unspecified.BackColor = System.Drawing.SystemColors.Control
		OPT_Database_Unspecified.Cursor = System.Windows.Forms.Cursors.Default
		OPT_Database_Unspecified.ForeColor = System.Drawing.SystemColors.ControlText
		OPT_Database_Unspecified.Location = New System.Drawing.Point(15, 15)
		OPT_Database_Unspecified.Name = "OPT_Database_Unspecified"
		OPT_Database_Unspecified.RightToLeft = System.Windows.Forms.RightToLeft.No
		OPT_Database_Unspecified.Size = New System.Drawing.Size(120, 17)
		OPT_Database_Unspecified.TabIndex = 0
		OPT_Database_Unspecified.TabStop = True
		OPT_Database_Unspecified.Tag = "0"
		OPT_Database_Unspecified.Text = "&User Specified Fluid"
		OPT_Database_Unspecified.UseVisualStyleBackColor = False
		'
		'BTN_Add
		'
		BTN_Add.BackColor = System.Drawing.SystemColors.Control
		BTN_Add.Cursor = System.Windows.Forms.Cursors.Default
		BTN_Add.ForeColor = System.Drawing.SystemColors.ControlText
		BTN_Add.Location = New System.Drawing.Point(37, 198)
		BTN_Add.Name = "BTN_Add"
		BTN_Add.RightToLeft = System.Windows.Forms.RightToLeft.No
		BTN_Add.Size = New System.Drawing.Size(119, 21)
		BTN_Add.TabIndex = 9
		BTN_Add.Text = "v  &Add to Model  v"
		BTN_Add.UseVisualStyleBackColor = False
		'
		'OPT_Database_Tornevia
		'
		OPT_Database_Tornevia.BackColor = System.Drawing.SystemColors.Control
		OPT_Database_Tornevia.Cursor = System.Windows.Forms.Cursors.Default
		OPT_Database_Tornevia.ForeColor = System.Drawing.SystemColors.ControlText
		OPT_Database_Tornevia.Location = New System.Drawing.Point(265, 15)
		OPT_Database_Tornevia.Name = "OPT_Database_Tornevia"
		OPT_Database_Tornevia.RightToLeft = System.Windows.Forms.RightToLeft.No
		OPT_Database_Tornevia.Size = New System.Drawing.Size(114, 17)
		OPT_Database_Tornevia.TabIndex = 2
		OPT_Database_Tornevia.TabStop = True
		OPT_Database_Tornevia.Tag = "2"
		OPT_Database_Tornevia.Text = "Chempa&k Fluid"
		OPT_Database_Tornevia.UseVisualStyleBackColor = False
		'
		'BTN_Remove
		'
		BTN_Remove.BackColor = System.Drawing.SystemColors.Control
		BTN_Remove.Cursor = System.Windows.Forms.Cursors.Default
		BTN_Remove.Enabled = False
		BTN_Remove.ForeColor = System.Drawing.SystemColors.ControlText
		BTN_Remove.Location = New System.Drawing.Point(357, 242)
		BTN_Remove.Name = "BTN_Remove"
		BTN_Remove.RightToLeft = System.Windows.Forms.RightToLeft.No
		BTN_Remove.Size = New System.Drawing.Size(110, 21)
		BTN_Remove.TabIndex = 20
		BTN_Remove.Text = "&Remove Fluid"
		BTN_Remove.UseVisualStyleBackColor = False
		'
		'FRM_PropertyAccuracy
		'
		FRM_PropertyAccuracy.BackColor = System.Drawing.SystemColors.Control
		FRM_PropertyAccuracy.Controls.Add(OPT_PropertyAccuracy_High)
		FRM_PropertyAccuracy.Controls.Add(OPT_PropertyAccuracy_Standard)
		FRM_PropertyAccuracy.ForeColor = System.Drawing.SystemColors.ControlText
		FRM_PropertyAccuracy.Location = New System.Drawing.Point(13, 357)
		FRM_PropertyAccuracy.Name = "FRM_PropertyAccuracy"
		FRM_PropertyAccuracy.Padding = New System.Windows.Forms.Padding(0)
		FRM_PropertyAccuracy.RightToLeft = System.Windows.Forms.RightToLeft.No
		FRM_PropertyAccuracy.Size = New System.Drawing.Size(141, 60)
		FRM_PropertyAccuracy.TabIndex = 19
		FRM_PropertyAccuracy.TabStop = False
		FRM_PropertyAccuracy.Text = "State Property Accuracy"
		'
		'OPT_PropertyAccuracy_High
		'
		OPT_PropertyAccuracy_High.BackColor = System.Drawing.SystemColors.Control
		OPT_PropertyAccuracy_High.Cursor = System.Windows.Forms.Cursors.Default
		OPT_PropertyAccuracy_High.ForeColor = System.Drawing.SystemColors.ControlText
		OPT_PropertyAccuracy_High.Location = New System.Drawing.Point(13, 37)
		OPT_PropertyAccuracy_High.Name = "OPT_PropertyAccuracy_High"
		OPT_PropertyAccuracy_High.RightToLeft = System.Windows.Forms.RightToLeft.No
		OPT_PropertyAccuracy_High.Size = New System.Drawing.Size(72, 17)
		OPT_PropertyAccuracy_High.TabIndex = 1
		OPT_PropertyAccuracy_High.TabStop = True
		OPT_PropertyAccuracy_High.Tag = "1"
		OPT_PropertyAccuracy_High.Text = "High"
		OPT_PropertyAccuracy_High.UseVisualStyleBackColor = False
		'
		'OPT_PropertyAccuracy_Standard
		'
		OPT_PropertyAccuracy_Standard.BackColor = System.Drawing.SystemColors.Control
		OPT_PropertyAccuracy_Standard.Checked = True
		OPT_PropertyAccuracy_Standard.Cursor = System.Windows.Forms.Cursors.Default
		OPT_PropertyAccuracy_Standard.ForeColor = System.Drawing.SystemColors.ControlText
		OPT_PropertyAccuracy_Standard.Location = New System.Drawing.Point(13, 17)
		OPT_PropertyAccuracy_Standard.Name = "OPT_PropertyAccuracy_Standard"
		OPT_PropertyAccuracy_Standard.RightToLeft = System.Windows.Forms.RightToLeft.No
		OPT_PropertyAccuracy_Standard.Size = New System.Drawing.Size(72, 17)
		OPT_PropertyAccuracy_Standard.TabIndex = 0
		OPT_PropertyAccuracy_Standard.TabStop = True
		OPT_PropertyAccuracy_Standard.Tag = "2"
		OPT_PropertyAccuracy_Standard.Text = "Standard"
		OPT_PropertyAccuracy_Standard.UseVisualStyleBackColor = False
		'
		'BTN_ResetAlias
		'
		BTN_ResetAlias.BackColor = System.Drawing.SystemColors.Control
		BTN_ResetAlias.Cursor = System.Windows.Forms.Cursors.Default
		BTN_ResetAlias.ForeColor = System.Drawing.SystemColors.ControlText
		BTN_ResetAlias.Location = New System.Drawing.Point(277, 324)
		BTN_ResetAlias.Name = "BTN_ResetAlias"
		BTN_ResetAlias.RightToLeft = System.Windows.Forms.RightToLeft.No
		BTN_ResetAlias.Size = New System.Drawing.Size(51, 21)
		BTN_ResetAlias.TabIndex = 17
		BTN_ResetAlias.Text = "Reset"
		BTN_ResetAlias.UseVisualStyleBackColor = False
		'
		'FRM_MixFractionBasis
		'
		FRM_MixFractionBasis.BackColor = System.Drawing.SystemColors.Control
		FRM_MixFractionBasis.Controls.Add(OPT_MixtureFraction_Mass)
		FRM_MixFractionBasis.Controls.Add(OPT_MixtureFraction_Mole)
		FRM_MixFractionBasis.ForeColor = System.Drawing.SystemColors.ControlText
		FRM_MixFractionBasis.Location = New System.Drawing.Point(165, 357)
		FRM_MixFractionBasis.Name = "FRM_MixFractionBasis"
		FRM_MixFractionBasis.Padding = New System.Windows.Forms.Padding(0)
		FRM_MixFractionBasis.RightToLeft = System.Windows.Forms.RightToLeft.No
		FRM_MixFractionBasis.Size = New System.Drawing.Size(146, 60)
		FRM_MixFractionBasis.TabIndex = 18
		FRM_MixFractionBasis.TabStop = False
		FRM_MixFractionBasis.Text = "Fraction Basis for Mixture"
		'
		'OPT_MixtureFraction_Mass
		'
		OPT_MixtureFraction_Mass.BackColor = System.Drawing.SystemColors.Control
		OPT_MixtureFraction_Mass.Checked = True
		OPT_MixtureFraction_Mass.Cursor = System.Windows.Forms.Cursors.Default
		OPT_MixtureFraction_Mass.ForeColor = System.Drawing.SystemColors.ControlText
		OPT_MixtureFraction_Mass.Location = New System.Drawing.Point(13, 17)
		OPT_MixtureFraction_Mass.Name = "OPT_MixtureFraction_Mass"
		OPT_MixtureFraction_Mass.RightToLeft = System.Windows.Forms.RightToLeft.No
		OPT_MixtureFraction_Mass.Size = New System.Drawing.Size(58, 17)
		OPT_MixtureFraction_Mass.TabIndex = 0
		OPT_MixtureFraction_Mass.TabStop = True
		OPT_MixtureFraction_Mass.Tag = "1"
		OPT_MixtureFraction_Mass.Text = "Mass"
		OPT_MixtureFraction_Mass.UseVisualStyleBackColor = False
		'
		'OPT_MixtureFraction_Mole
		'
		OPT_MixtureFraction_Mole.BackColor = System.Drawing.SystemColors.Control
		OPT_MixtureFraction_Mole.Cursor = System.Windows.Forms.Cursors.Default
		OPT_MixtureFraction_Mole.ForeColor = System.Drawing.SystemColors.ControlText
		OPT_MixtureFraction_Mole.Location = New System.Drawing.Point(13, 37)
		OPT_MixtureFraction_Mole.Name = "OPT_MixtureFraction_Mole"
		OPT_MixtureFraction_Mole.RightToLeft = System.Windows.Forms.RightToLeft.No
		OPT_MixtureFraction_Mole.Size = New System.Drawing.Size(58, 17)
		OPT_MixtureFraction_Mole.TabIndex = 1
		OPT_MixtureFraction_Mole.TabStop = True
		OPT_MixtureFraction_Mole.Tag = "2"
		OPT_MixtureFraction_Mole.Text = "Mole"
		OPT_MixtureFraction_Mole.UseVisualStyleBackColor = False
		'
		'BTN_EditMixture
		'
		BTN_EditMixture.BackColor = System.Drawing.SystemColors.Control
		BTN_EditMixture.Cursor = System.Windows.Forms.Cursors.Default
		BTN_EditMixture.ForeColor = System.Drawing.SystemColors.ControlText
		BTN_EditMixture.Location = New System.Drawing.Point(357, 270)
		BTN_EditMixture.Name = "BTN_EditMixture"
		BTN_EditMixture.RightToLeft = System.Windows.Forms.RightToLeft.No
		BTN_EditMixture.Size = New System.Drawing.Size(110, 21)
		BTN_EditMixture.TabIndex = 21
		BTN_EditMixture.Text = "Edit Fluid Mixture..."
		BTN_EditMixture.UseVisualStyleBackColor = False
		'
		'BTN_AddToDatabase
		'
		BTN_AddToDatabase.BackColor = System.Drawing.SystemColors.Control
		BTN_AddToDatabase.Cursor = System.Windows.Forms.Cursors.Default
		BTN_AddToDatabase.Enabled = False
		BTN_AddToDatabase.ForeColor = System.Drawing.SystemColors.ControlText
		BTN_AddToDatabase.Location = New System.Drawing.Point(357, 298)
		BTN_AddToDatabase.Name = "BTN_AddToDatabase"
		BTN_AddToDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
		BTN_AddToDatabase.Size = New System.Drawing.Size(110, 21)
		BTN_AddToDatabase.TabIndex = 22
		BTN_AddToDatabase.Text = "Add to Database..."
		BTN_AddToDatabase.UseVisualStyleBackColor = False
		'
		'TXT_Alias
		'
		TXT_Alias.AcceptsReturn = True
		TXT_Alias.BackColor = System.Drawing.SystemColors.Window
		TXT_Alias.Cursor = System.Windows.Forms.Cursors.IBeam
		TXT_Alias.ForeColor = System.Drawing.SystemColors.WindowText
		TXT_Alias.Location = New System.Drawing.Point(47, 324)
		TXT_Alias.MaxLength = 0
		TXT_Alias.Name = "TXT_Alias"
		TXT_Alias.RightToLeft = System.Windows.Forms.RightToLeft.No
		TXT_Alias.Size = New System.Drawing.Size(217, 20)
		TXT_Alias.TabIndex = 16
		'
		'TVW_ProjectFluids
		'
		TVW_ProjectFluids.Location = New System.Drawing.Point(13, 243)
		TVW_ProjectFluids.Name = "TVW_ProjectFluids"
		TVW_ProjectFluids.ShowRootLines = False
		TVW_ProjectFluids.Size = New System.Drawing.Size(334, 75)
		TVW_ProjectFluids.TabIndex = 13
		'
		'LVW_AvailableFluids
		'
		LVW_AvailableFluids.HideSelection = False
		LVW_AvailableFluids.Location = New System.Drawing.Point(13, 81)
		LVW_AvailableFluids.MultiSelect = False
		LVW_AvailableFluids.Name = "LVW_AvailableFluids"
		LVW_AvailableFluids.Size = New System.Drawing.Size(453, 114)
		LVW_AvailableFluids.Sorting = System.Windows.Forms.SortOrder.Ascending
		LVW_AvailableFluids.TabIndex = 8
		LVW_AvailableFluids.UseCompatibleStateImageBehavior = False
		LVW_AvailableFluids.View = System.Windows.Forms.View.Details
		'
		'BTN_CreateMixture
		'
		BTN_CreateMixture.BackColor = System.Drawing.SystemColors.Control
		BTN_CreateMixture.Cursor = System.Windows.Forms.Cursors.Default
		BTN_CreateMixture.ForeColor = System.Drawing.SystemColors.ControlText
		BTN_CreateMixture.Location = New System.Drawing.Point(162, 198)
		BTN_CreateMixture.Name = "BTN_CreateMixture"
		BTN_CreateMixture.RightToLeft = System.Windows.Forms.RightToLeft.No
		BTN_CreateMixture.Size = New System.Drawing.Size(165, 21)
		BTN_CreateMixture.TabIndex = 10
		BTN_CreateMixture.Text = "Create New Mixture and Add..."
		BTN_CreateMixture.UseVisualStyleBackColor = False
		'
		'OPT_Database_BayerLiquor
		'
		OPT_Database_BayerLiquor.BackColor = System.Drawing.SystemColors.Control
		OPT_Database_BayerLiquor.Cursor = System.Windows.Forms.Cursors.Default
		OPT_Database_BayerLiquor.ForeColor = System.Drawing.SystemColors.ControlText
		OPT_Database_BayerLiquor.Location = New System.Drawing.Point(265, 34)
		OPT_Database_BayerLiquor.Name = "OPT_Database_BayerLiquor"
		OPT_Database_BayerLiquor.RightToLeft = System.Windows.Forms.RightToLeft.No
		OPT_Database_BayerLiquor.Size = New System.Drawing.Size(88, 17)
		OPT_Database_BayerLiquor.TabIndex = 5
		OPT_Database_BayerLiquor.TabStop = True
		OPT_Database_BayerLiquor.Tag = "5"
		OPT_Database_BayerLiquor.Text = "Bayer Liquor"
		OPT_Database_BayerLiquor.UseVisualStyleBackColor = False
		OPT_Database_BayerLiquor.Visible = False
		'
		'LBL_Looking
		'
		LBL_Looking.BackColor = System.Drawing.SystemColors.Control
		LBL_Looking.Cursor = System.Windows.Forms.Cursors.Default
		LBL_Looking.ForeColor = System.Drawing.Color.Red
		LBL_Looking.Location = New System.Drawing.Point(262, 54)
		LBL_Looking.Name = "LBL_Looking"
		LBL_Looking.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_Looking.Size = New System.Drawing.Size(181, 19)
		LBL_Looking.TabIndex = 6
		LBL_Looking.Text = "** Checking for Tornevia Protection **"
		LBL_Looking.Visible = False
		'
		'LBL_PropNote
		'
		LBL_PropNote.BackColor = System.Drawing.SystemColors.Control
		LBL_PropNote.Cursor = System.Windows.Forms.Cursors.Default
		LBL_PropNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		LBL_PropNote.Location = New System.Drawing.Point(446, 378)
		LBL_PropNote.Name = "LBL_PropNote"
		LBL_PropNote.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_PropNote.Size = New System.Drawing.Size(317, 61)
		LBL_PropNote.TabIndex = 25
		LBL_PropNote.Text = resources.GetString("LBL_PropNote.Text")
		LBL_PropNote.Visible = False
		'
		'LBL_AvailableFluids
		'
		LBL_AvailableFluids.BackColor = System.Drawing.SystemColors.Control
		LBL_AvailableFluids.Cursor = System.Windows.Forms.Cursors.Default
		LBL_AvailableFluids.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_AvailableFluids.Location = New System.Drawing.Point(13, 64)
		LBL_AvailableFluids.Name = "LBL_AvailableFluids"
		LBL_AvailableFluids.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_AvailableFluids.Size = New System.Drawing.Size(173, 15)
		LBL_AvailableFluids.TabIndex = 7
		LBL_AvailableFluids.Text = "Fluids Availa&ble in Database"
		'
		'LBL_ProjectFluids
		'
		LBL_ProjectFluids.BackColor = System.Drawing.SystemColors.Control
		LBL_ProjectFluids.Cursor = System.Windows.Forms.Cursors.Default
		LBL_ProjectFluids.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_ProjectFluids.Location = New System.Drawing.Point(13, 228)
		LBL_ProjectFluids.Name = "LBL_ProjectFluids"
		LBL_ProjectFluids.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_ProjectFluids.Size = New System.Drawing.Size(155, 14)
		LBL_ProjectFluids.TabIndex = 12
		LBL_ProjectFluids.Text = "Fluids in Current Model"
		'
		'LBL_Alias
		'
		LBL_Alias.BackColor = System.Drawing.SystemColors.Control
		LBL_Alias.Cursor = System.Windows.Forms.Cursors.Default
		LBL_Alias.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_Alias.Location = New System.Drawing.Point(13, 327)
		LBL_Alias.Name = "LBL_Alias"
		LBL_Alias.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_Alias.Size = New System.Drawing.Size(38, 17)
		LBL_Alias.TabIndex = 15
		LBL_Alias.Text = "Al&ias:"
		'
		'FRM_BayerLiquor
		'
		FRM_BayerLiquor.BackColor = System.Drawing.SystemColors.Control
		FRM_BayerLiquor.Controls.Add(TXT_BayerTOC)
		FRM_BayerLiquor.Controls.Add(TXT_BayerSO4)
		FRM_BayerLiquor.Controls.Add(TXT_BayerCl)
		FRM_BayerLiquor.Controls.Add(TXT_BayerA)
		FRM_BayerLiquor.Controls.Add(TXT_BayerTC)
		FRM_BayerLiquor.Controls.Add(TXT_BayerTA)
		FRM_BayerLiquor.Controls.Add(LBL_GpL_TOC)
		FRM_BayerLiquor.Controls.Add(LBL_GpL_SO4)
		FRM_BayerLiquor.Controls.Add(LBL_GpL_Cl)
		FRM_BayerLiquor.Controls.Add(LBL_GpL_A)
		FRM_BayerLiquor.Controls.Add(LBL_GpL_TC)
		FRM_BayerLiquor.Controls.Add(LBL_GpL_TA)
		FRM_BayerLiquor.Controls.Add(LBL_BayerTOC)
		FRM_BayerLiquor.Controls.Add(LBL_BayerSO4)
		FRM_BayerLiquor.Controls.Add(LBL_BayerCl)
		FRM_BayerLiquor.Controls.Add(LBL_BayerA)
		FRM_BayerLiquor.Controls.Add(LBL_BayerTC)
		FRM_BayerLiquor.Controls.Add(LBL_BayerTA)
		FRM_BayerLiquor.ForeColor = System.Drawing.SystemColors.ControlText
		FRM_BayerLiquor.Location = New System.Drawing.Point(13, 256)
		FRM_BayerLiquor.Name = "FRM_BayerLiquor"
		FRM_BayerLiquor.Padding = New System.Windows.Forms.Padding(0)
		FRM_BayerLiquor.RightToLeft = System.Windows.Forms.RightToLeft.No
		FRM_BayerLiquor.Size = New System.Drawing.Size(195, 165)
		FRM_BayerLiquor.TabIndex = 14
		FRM_BayerLiquor.TabStop = False
		FRM_BayerLiquor.Text = "Liquor Properties"
		FRM_BayerLiquor.Visible = False
		'
		'TXT_BayerTOC
		'
		TXT_BayerTOC.AcceptsReturn = True
		TXT_BayerTOC.BackColor = System.Drawing.SystemColors.Window
		TXT_BayerTOC.Cursor = System.Windows.Forms.Cursors.IBeam
		TXT_BayerTOC.ForeColor = System.Drawing.SystemColors.WindowText
		TXT_BayerTOC.Location = New System.Drawing.Point(46, 139)
		TXT_BayerTOC.MaxLength = 0
		TXT_BayerTOC.Name = "TXT_BayerTOC"
		TXT_BayerTOC.RightToLeft = System.Windows.Forms.RightToLeft.No
		TXT_BayerTOC.Size = New System.Drawing.Size(77, 20)
		TXT_BayerTOC.TabIndex = 15
		'
		'TXT_BayerSO4
		'
		TXT_BayerSO4.AcceptsReturn = True
		TXT_BayerSO4.BackColor = System.Drawing.SystemColors.Window
		TXT_BayerSO4.Cursor = System.Windows.Forms.Cursors.IBeam
		TXT_BayerSO4.ForeColor = System.Drawing.SystemColors.WindowText
		TXT_BayerSO4.Location = New System.Drawing.Point(46, 115)
		TXT_BayerSO4.MaxLength = 0
		TXT_BayerSO4.Name = "TXT_BayerSO4"
		TXT_BayerSO4.RightToLeft = System.Windows.Forms.RightToLeft.No
		TXT_BayerSO4.Size = New System.Drawing.Size(77, 20)
		TXT_BayerSO4.TabIndex = 11
		'
		'TXT_BayerCl
		'
		TXT_BayerCl.AcceptsReturn = True
		TXT_BayerCl.BackColor = System.Drawing.SystemColors.Window
		TXT_BayerCl.Cursor = System.Windows.Forms.Cursors.IBeam
		TXT_BayerCl.ForeColor = System.Drawing.SystemColors.WindowText
		TXT_BayerCl.Location = New System.Drawing.Point(46, 91)
		TXT_BayerCl.MaxLength = 0
		TXT_BayerCl.Name = "TXT_BayerCl"
		TXT_BayerCl.RightToLeft = System.Windows.Forms.RightToLeft.No
		TXT_BayerCl.Size = New System.Drawing.Size(77, 20)
		TXT_BayerCl.TabIndex = 8
		'
		'TXT_BayerA
		'
		TXT_BayerA.AcceptsReturn = True
		TXT_BayerA.BackColor = System.Drawing.SystemColors.Window
		TXT_BayerA.Cursor = System.Windows.Forms.Cursors.IBeam
		TXT_BayerA.ForeColor = System.Drawing.SystemColors.WindowText
		TXT_BayerA.Location = New System.Drawing.Point(46, 67)
		TXT_BayerA.MaxLength = 0
		TXT_BayerA.Name = "TXT_BayerA"
		TXT_BayerA.RightToLeft = System.Windows.Forms.RightToLeft.No
		TXT_BayerA.Size = New System.Drawing.Size(77, 20)
		TXT_BayerA.TabIndex = 6
		'
		'TXT_BayerTC
		'
		TXT_BayerTC.AcceptsReturn = True
		TXT_BayerTC.BackColor = System.Drawing.SystemColors.Window
		TXT_BayerTC.Cursor = System.Windows.Forms.Cursors.IBeam
		TXT_BayerTC.ForeColor = System.Drawing.SystemColors.WindowText
		TXT_BayerTC.Location = New System.Drawing.Point(46, 45)
		TXT_BayerTC.MaxLength = 0
		TXT_BayerTC.Name = "TXT_BayerTC"
		TXT_BayerTC.RightToLeft = System.Windows.Forms.RightToLeft.No
		TXT_BayerTC.Size = New System.Drawing.Size(77, 20)
		TXT_BayerTC.TabIndex = 4
		'
		'TXT_BayerTA
		'
		TXT_BayerTA.AcceptsReturn = True
		TXT_BayerTA.BackColor = System.Drawing.SystemColors.Window
		TXT_BayerTA.Cursor = System.Windows.Forms.Cursors.IBeam
		TXT_BayerTA.ForeColor = System.Drawing.SystemColors.WindowText
		TXT_BayerTA.Location = New System.Drawing.Point(46, 20)
		TXT_BayerTA.MaxLength = 0
		TXT_BayerTA.Name = "TXT_BayerTA"
		TXT_BayerTA.RightToLeft = System.Windows.Forms.RightToLeft.No
		TXT_BayerTA.Size = New System.Drawing.Size(77, 20)
		TXT_BayerTA.TabIndex = 1
		'
		'LBL_GpL_TOC
		'
		LBL_GpL_TOC.AutoSize = True
		LBL_GpL_TOC.BackColor = System.Drawing.Color.Transparent
		LBL_GpL_TOC.Cursor = System.Windows.Forms.Cursors.Default
		LBL_GpL_TOC.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_GpL_TOC.Location = New System.Drawing.Point(128, 144)
		LBL_GpL_TOC.Name = "LBL_GpL_TOC"
		LBL_GpL_TOC.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_GpL_TOC.Size = New System.Drawing.Size(62, 13)
		LBL_GpL_TOC.TabIndex = 16
		LBL_GpL_TOC.Text = "Grams/Liter"
		'
		'LBL_GpL_SO4
		'
		LBL_GpL_SO4.AutoSize = True
		LBL_GpL_SO4.BackColor = System.Drawing.Color.Transparent
		LBL_GpL_SO4.Cursor = System.Windows.Forms.Cursors.Default
		LBL_GpL_SO4.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_GpL_SO4.Location = New System.Drawing.Point(128, 120)
		LBL_GpL_SO4.Name = "LBL_GpL_SO4"
		LBL_GpL_SO4.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_GpL_SO4.Size = New System.Drawing.Size(62, 13)
		LBL_GpL_SO4.TabIndex = 12
		LBL_GpL_SO4.Text = "Grams/Liter"
		'
		'LBL_GpL_Cl
		'
		LBL_GpL_Cl.AutoSize = True
		LBL_GpL_Cl.BackColor = System.Drawing.Color.Transparent
		LBL_GpL_Cl.Cursor = System.Windows.Forms.Cursors.Default
		LBL_GpL_Cl.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_GpL_Cl.Location = New System.Drawing.Point(128, 96)
		LBL_GpL_Cl.Name = "LBL_GpL_Cl"
		LBL_GpL_Cl.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_GpL_Cl.Size = New System.Drawing.Size(62, 13)
		LBL_GpL_Cl.TabIndex = 9
		LBL_GpL_Cl.Text = "Grams/Liter"
		'
		'LBL_GpL_A
		'
		LBL_GpL_A.AutoSize = True
		LBL_GpL_A.BackColor = System.Drawing.Color.Transparent
		LBL_GpL_A.Cursor = System.Windows.Forms.Cursors.Default
		LBL_GpL_A.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_GpL_A.Location = New System.Drawing.Point(128, 71)
		LBL_GpL_A.Name = "LBL_GpL_A"
		LBL_GpL_A.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_GpL_A.Size = New System.Drawing.Size(62, 13)
		LBL_GpL_A.TabIndex = 7
		LBL_GpL_A.Text = "Grams/Liter"
		'
		'LBL_GpL_TC
		'
		LBL_GpL_TC.AutoSize = True
		LBL_GpL_TC.BackColor = System.Drawing.Color.Transparent
		LBL_GpL_TC.Cursor = System.Windows.Forms.Cursors.Default
		LBL_GpL_TC.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_GpL_TC.Location = New System.Drawing.Point(128, 49)
		LBL_GpL_TC.Name = "LBL_GpL_TC"
		LBL_GpL_TC.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_GpL_TC.Size = New System.Drawing.Size(62, 13)
		LBL_GpL_TC.TabIndex = 5
		LBL_GpL_TC.Text = "Grams/Liter"
		'
		'LBL_GpL_TA
		'
		LBL_GpL_TA.AutoSize = True
		LBL_GpL_TA.BackColor = System.Drawing.Color.Transparent
		LBL_GpL_TA.Cursor = System.Windows.Forms.Cursors.Default
		LBL_GpL_TA.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_GpL_TA.Location = New System.Drawing.Point(128, 25)
		LBL_GpL_TA.Name = "LBL_GpL_TA"
		LBL_GpL_TA.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_GpL_TA.Size = New System.Drawing.Size(62, 13)
		LBL_GpL_TA.TabIndex = 2
		LBL_GpL_TA.Text = "Grams/Liter"
		'
		'LBL_BayerTOC
		'
		LBL_BayerTOC.AutoSize = True
		LBL_BayerTOC.BackColor = System.Drawing.Color.Transparent
		LBL_BayerTOC.Cursor = System.Windows.Forms.Cursors.Default
		LBL_BayerTOC.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_BayerTOC.Location = New System.Drawing.Point(14, 144)
		LBL_BayerTOC.Name = "LBL_BayerTOC"
		LBL_BayerTOC.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_BayerTOC.Size = New System.Drawing.Size(32, 13)
		LBL_BayerTOC.TabIndex = 17
		LBL_BayerTOC.Text = "TOC:"
		'
		'LBL_BayerSO4
		'
		LBL_BayerSO4.AutoSize = True
		LBL_BayerSO4.BackColor = System.Drawing.Color.Transparent
		LBL_BayerSO4.Cursor = System.Windows.Forms.Cursors.Default
		LBL_BayerSO4.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_BayerSO4.Location = New System.Drawing.Point(14, 120)
		LBL_BayerSO4.Name = "LBL_BayerSO4"
		LBL_BayerSO4.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_BayerSO4.Size = New System.Drawing.Size(31, 13)
		LBL_BayerSO4.TabIndex = 14
		LBL_BayerSO4.Text = "SO4:"
		'
		'LBL_BayerCl
		'
		LBL_BayerCl.AutoSize = True
		LBL_BayerCl.BackColor = System.Drawing.Color.Transparent
		LBL_BayerCl.Cursor = System.Windows.Forms.Cursors.Default
		LBL_BayerCl.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_BayerCl.Location = New System.Drawing.Point(14, 96)
		LBL_BayerCl.Name = "LBL_BayerCl"
		LBL_BayerCl.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_BayerCl.Size = New System.Drawing.Size(19, 13)
		LBL_BayerCl.TabIndex = 10
		LBL_BayerCl.Text = "Cl:"
		'
		'LBL_BayerA
		'
		LBL_BayerA.AutoSize = True
		LBL_BayerA.BackColor = System.Drawing.Color.Transparent
		LBL_BayerA.Cursor = System.Windows.Forms.Cursors.Default
		LBL_BayerA.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_BayerA.Location = New System.Drawing.Point(14, 71)
		LBL_BayerA.Name = "LBL_BayerA"
		LBL_BayerA.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_BayerA.Size = New System.Drawing.Size(17, 13)
		LBL_BayerA.TabIndex = 13
		LBL_BayerA.Text = "A:"
		'
		'LBL_BayerTC
		'
		LBL_BayerTC.AutoSize = True
		LBL_BayerTC.BackColor = System.Drawing.Color.Transparent
		LBL_BayerTC.Cursor = System.Windows.Forms.Cursors.Default
		LBL_BayerTC.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_BayerTC.Location = New System.Drawing.Point(14, 49)
		LBL_BayerTC.Name = "LBL_BayerTC"
		LBL_BayerTC.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_BayerTC.Size = New System.Drawing.Size(24, 13)
		LBL_BayerTC.TabIndex = 3
		LBL_BayerTC.Text = "TC:"
		'
		'LBL_BayerTA
		'
		LBL_BayerTA.AutoSize = True
		LBL_BayerTA.BackColor = System.Drawing.Color.Transparent
		LBL_BayerTA.Cursor = System.Windows.Forms.Cursors.Default
		LBL_BayerTA.ForeColor = System.Drawing.SystemColors.ControlText
		LBL_BayerTA.Location = New System.Drawing.Point(14, 25)
		LBL_BayerTA.Name = "LBL_BayerTA"
		LBL_BayerTA.RightToLeft = System.Windows.Forms.RightToLeft.No
		LBL_BayerTA.Size = New System.Drawing.Size(24, 13)
		LBL_BayerTA.TabIndex = 0
		LBL_BayerTA.Text = "TA:"
		'
		'SSTab_SlurryData
		'
		SSTab_SlurryData.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		SSTab_SlurryData.Appearance.PageClient.Options.UseBackColor = True
		SSTab_SlurryData.Controls.Add(_FRM_TabFolder_1)
		SSTab_SlurryData.Name = "SSTab_SlurryData"
		SSTab_SlurryData.Size = New System.Drawing.Size(771, 454)
		SSTab_SlurryData.TabVisible = True
		SSTab_SlurryData.Text = "&Slurry Data"
		'
		'_FRM_TabFolder_1
		'
		_FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
		_FRM_TabFolder_1.Controls.Add(FRM_VsmCalc)
		_FRM_TabFolder_1.Controls.Add(FRM_CalcMethod)
		_FRM_TabFolder_1.Controls.Add(FRM_SlurryProps)
		_FRM_TabFolder_1.Controls.Add(FRM_SolidProps)
		_FRM_TabFolder_1.Controls.Add(FRM_FluidProps)
		_FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
		_FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
		_FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
		_FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
		_FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
		_FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		_FRM_TabFolder_1.Size = New System.Drawing.Size(771, 454)
		_FRM_TabFolder_1.TabIndex = 0
		'
		'FRM_VsmCalc
		'
		FRM_VsmCalc.BackColor = System.Drawing.SystemColors.Control
		FRM_VsmCalc.Controls.Add(CMB_VSMCalcMethod)
		FRM_VsmCalc.Controls.Add(TXT_VsmValue)
		FRM_VsmCalc.Controls.Add(CMB_VsmUnits)
		FRM_VsmCalc.ForeColor = System.Drawing.SystemColors.ControlText
		FRM_VsmCalc.Location = New System.Drawing.Point(370, 389)
		FRM_VsmCalc.Name = "FRM_VsmCalc"
		FRM_VsmCalc.Padding = New System.Windows.Forms.Padding(0)
		FRM_VsmCalc.RightToLeft = System.Windows.Forms.RightToLeft.No
		FRM_VsmCalc.Size = New System.Drawing.Size(391, 52)
		FRM_VsmCalc.TabIndex = 4
		FRM_VsmCalc.TabStop = False
		FRM_VsmCalc.Text = "Deposition Velocity (Vsm)"
		'
		'CMB_VSMCalcMethod
		'
		CMB_VSMCalcMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		CMB_VSMCalcMethod.ForeColor = System.Drawing.SystemColors.WindowText
		CMB_VSMCalcMethod.FormattingEnabled = True
		CMB_VSMCalcMethod.Location = New System.Drawing.Point(10, 22)
		CMB_VSMCalcMethod.Name = "CMB_VSMCalcMethod"
		CMB_VSMCalcMethod.Size = New System.Drawing.Size(193, 21)
		CMB_VSMCalcMethod.TabIndex = 0
		'
		'TXT_VsmValue
		'
		TXT_VsmValue.AcceptsReturn = True
		TXT_VsmValue.BackColor = System.Drawing.SystemColors.Window
		TXT_VsmValue.Cursor = System.Windows.Forms.Cursors.IBeam
		TXT_VsmValue.ForeColor = System.Drawing.SystemColors.WindowText
		TXT_VsmValue.Location = New System.Drawing.Point(212, 22)
		TXT_VsmValue.MaxLength = 0
		TXT_VsmValue.Name = "TXT_VsmValue"
		TXT_VsmValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		TXT_VsmValue.Size = New System.Drawing.Size(61, 20)
		TXT_VsmValue.TabIndex = 1
		'
		'CMB_VsmUnits
		'
		CMB_VsmUnits.BackColor = System.Drawing.SystemColors.Window
		CMB_VsmUnits.Cursor = System.Windows.Forms.Cursors.Default
		CMB_VsmUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		CMB_VsmUnits.ForeColor = System.Drawing.SystemColors.WindowText
		CMB_VsmUnits.Location = New System.Drawing.Point(277, 22)
		CMB_VsmUnits.Name = "CMB_VsmUnits"
		CMB_VsmUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		CMB_VsmUnits.Size = New System.Drawing.Size(106, 21)
		CMB_VsmUnits.TabIndex = 2
		'
		'FRM_CalcMethod
		'
		FRM_CalcMethod.BackColor = System.Drawing.SystemColors.Control
		FRM_CalcMethod.Controls.Add(OPT_SlurryCalcMethod_Minimal)
		FRM_CalcMethod.Controls.Add(OPT_SlurryCalcMethod_Simplified)
		FRM_CalcMethod.Controls.Add(OPT_SlurryCalcMethod_Detailed)
		FRM_CalcMethod.ForeColor = System.Drawing.SystemColors.ControlText
		FRM_CalcMethod.Location = New System.Drawing.Point(10, 4)
		FRM_CalcMethod.Name = "FRM_CalcMethod"
		FRM_CalcMethod.Padding = New System.Windows.Forms.Padding(0)
		FRM_CalcMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
	End Sub

End Class
