Partial Class SystemPropertiesForm_Fathom
	Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart4()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SystemPropertiesForm_Fathom))
		Me.CMB_SolidName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_SolidName.Size = New System.Drawing.Size(219, 21)
		Me.CMB_SolidName.TabIndex = 3
		Me.OPT_SolidSource_User.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_SolidSource_User.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_SolidSource_User.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_SolidSource_User.Location = New System.Drawing.Point(16, 43)
		Me.OPT_SolidSource_User.Name = "OPT_SolidSource_User"
		Me.OPT_SolidSource_User.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_SolidSource_User.Size = New System.Drawing.Size(161, 17)
		Me.OPT_SolidSource_User.TabIndex = 1
		Me.OPT_SolidSource_User.TabStop = True
		Me.OPT_SolidSource_User.Tag = "1"
		Me.OPT_SolidSource_User.Text = "User Specified Solids Added"
		Me.OPT_SolidSource_User.UseVisualStyleBackColor = False
		Me.OPT_SolidSource_Database.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_SolidSource_Database.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_SolidSource_Database.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_SolidSource_Database.Location = New System.Drawing.Point(16, 65)
		Me.OPT_SolidSource_Database.Name = "OPT_SolidSource_Database"
		Me.OPT_SolidSource_Database.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_SolidSource_Database.Size = New System.Drawing.Size(115, 17)
		Me.OPT_SolidSource_Database.TabIndex = 2
		Me.OPT_SolidSource_Database.TabStop = True
		Me.OPT_SolidSource_Database.Tag = "2"
		Me.OPT_SolidSource_Database.Text = "From Database"
		Me.OPT_SolidSource_Database.UseVisualStyleBackColor = False
		Me.OPT_SolidSource_NoSolids.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_SolidSource_NoSolids.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_SolidSource_NoSolids.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_SolidSource_NoSolids.Location = New System.Drawing.Point(16, 22)
		Me.OPT_SolidSource_NoSolids.Name = "OPT_SolidSource_NoSolids"
		Me.OPT_SolidSource_NoSolids.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_SolidSource_NoSolids.Size = New System.Drawing.Size(115, 17)
		Me.OPT_SolidSource_NoSolids.TabIndex = 0
		Me.OPT_SolidSource_NoSolids.TabStop = True
		Me.OPT_SolidSource_NoSolids.Tag = "0"
		Me.OPT_SolidSource_NoSolids.Text = "No Solids Added"
		Me.OPT_SolidSource_NoSolids.UseVisualStyleBackColor = False
		Me.LBL_SolidD50.BackColor = System.Drawing.Color.Transparent
		Me.LBL_SolidD50.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SolidD50.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SolidD50.Location = New System.Drawing.Point(30, 281)
		Me.LBL_SolidD50.Name = "LBL_SolidD50"
		Me.LBL_SolidD50.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SolidD50.Size = New System.Drawing.Size(50, 16)
		Me.LBL_SolidD50.TabIndex = 11
		Me.LBL_SolidD50.Text = "&d50:"
		Me.LBL_SolidD50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.LBL_SolidProps.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_SolidProps.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SolidProps.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SolidProps.Location = New System.Drawing.Point(16, 89)
		Me.LBL_SolidProps.Name = "LBL_SolidProps"
		Me.LBL_SolidProps.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SolidProps.Size = New System.Drawing.Size(99, 14)
		Me.LBL_SolidProps.TabIndex = 4
		Me.LBL_SolidProps.Text = "Solids Properties:"
		Me.LBL_SolidD85.BackColor = System.Drawing.Color.Transparent
		Me.LBL_SolidD85.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SolidD85.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SolidD85.Location = New System.Drawing.Point(30, 305)
		Me.LBL_SolidD85.Name = "LBL_SolidD85"
		Me.LBL_SolidD85.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SolidD85.Size = New System.Drawing.Size(50, 18)
		Me.LBL_SolidD85.TabIndex = 15
		Me.LBL_SolidD85.Text = "&d85:"
		Me.LBL_SolidD85.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.LBL_SolidDensity.BackColor = System.Drawing.Color.Transparent
		Me.LBL_SolidDensity.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SolidDensity.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SolidDensity.Location = New System.Drawing.Point(30, 257)
		Me.LBL_SolidDensity.Name = "LBL_SolidDensity"
		Me.LBL_SolidDensity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SolidDensity.Size = New System.Drawing.Size(50, 16)
		Me.LBL_SolidDensity.TabIndex = 7
		Me.LBL_SolidDensity.Text = "&Density:"
		Me.LBL_SolidDensity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.FRM_FluidProps.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_FluidProps.Controls.Add(Me.CMB_SimpleTemperatureUnits)
		Me.FRM_FluidProps.Controls.Add(Me.TXT_SimpleTemperature)
		Me.FRM_FluidProps.Controls.Add(Me.LBL_SimpleTempRange)
		Me.FRM_FluidProps.Controls.Add(Me.LBL_SimpleFluidWater)
		Me.FRM_FluidProps.Controls.Add(Me.LBL_SimpleFluidName)
		Me.FRM_FluidProps.Controls.Add(Me.Label14)
		Me.FRM_FluidProps.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_FluidProps.Location = New System.Drawing.Point(370, 4)
		Me.FRM_FluidProps.Name = "FRM_FluidProps"
		Me.FRM_FluidProps.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_FluidProps.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_FluidProps.Size = New System.Drawing.Size(391, 81)
		Me.FRM_FluidProps.TabIndex = 0
		Me.FRM_FluidProps.TabStop = False
		Me.FRM_FluidProps.Text = "Carrier Fluid Properties"
		Me.CMB_SimpleTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_SimpleTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_SimpleTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_SimpleTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_SimpleTemperatureUnits.Location = New System.Drawing.Point(187, 39)
		Me.CMB_SimpleTemperatureUnits.Name = "CMB_SimpleTemperatureUnits"
		Me.CMB_SimpleTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_SimpleTemperatureUnits.Size = New System.Drawing.Size(91, 21)
		Me.CMB_SimpleTemperatureUnits.TabIndex = 4
		Me.TXT_SimpleTemperature.AcceptsReturn = True
		Me.TXT_SimpleTemperature.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_SimpleTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_SimpleTemperature.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_SimpleTemperature.Location = New System.Drawing.Point(106, 39)
		Me.TXT_SimpleTemperature.MaxLength = 0
		Me.TXT_SimpleTemperature.Name = "TXT_SimpleTemperature"
		Me.TXT_SimpleTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_SimpleTemperature.Size = New System.Drawing.Size(75, 20)
		Me.TXT_SimpleTemperature.TabIndex = 3
		Me.LBL_SimpleTempRange.AutoSize = True
		Me.LBL_SimpleTempRange.BackColor = System.Drawing.Color.Transparent
		Me.LBL_SimpleTempRange.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SimpleTempRange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.LBL_SimpleTempRange.Location = New System.Drawing.Point(106, 61)
		Me.LBL_SimpleTempRange.Name = "LBL_SimpleTempRange"
		Me.LBL_SimpleTempRange.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SimpleTempRange.Size = New System.Drawing.Size(42, 13)
		Me.LBL_SimpleTempRange.TabIndex = 5
		Me.LBL_SimpleTempRange.Text = "Range:"
		Me.LBL_SimpleFluidWater.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_SimpleFluidWater.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SimpleFluidWater.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SimpleFluidWater.Location = New System.Drawing.Point(108, 19)
		Me.LBL_SimpleFluidWater.Name = "LBL_SimpleFluidWater"
		Me.LBL_SimpleFluidWater.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SimpleFluidWater.Size = New System.Drawing.Size(141, 16)
		Me.LBL_SimpleFluidWater.TabIndex = 1
		Me.LBL_SimpleFluidWater.Text = "AFT Standard Water"
		Me.LBL_SimpleFluidName.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_SimpleFluidName.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SimpleFluidName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SimpleFluidName.Location = New System.Drawing.Point(12, 19)
		Me.LBL_SimpleFluidName.Name = "LBL_SimpleFluidName"
		Me.LBL_SimpleFluidName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SimpleFluidName.Size = New System.Drawing.Size(83, 13)
		Me.LBL_SimpleFluidName.TabIndex = 0
		Me.LBL_SimpleFluidName.Text = "Fluid Name:"
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(12, 41)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(98, 18)
		Me.Label14.TabIndex = 2
		Me.Label14.Text = "Te&mperature:"
		Me.SSTab_ViscosityModel.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.SSTab_ViscosityModel.Appearance.PageClient.Options.UseBackColor = True
		Me.SSTab_ViscosityModel.Controls.Add(Me._FRM_TabFolder_2)
		Me.SSTab_ViscosityModel.Name = "SSTab_ViscosityModel"
		Me.SSTab_ViscosityModel.Size = New System.Drawing.Size(771, 454)
		Me.SSTab_ViscosityModel.TabVisible = True
		Me.SSTab_ViscosityModel.Text = "Viscosity Mode&l"
		Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_2.Controls.Add(Me.TXT_NewtonianOnlyWarning)
		Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Nonnewtonian)
		Me._FRM_TabFolder_2.Controls.Add(Me.BTN_EnterScaledData)
		Me._FRM_TabFolder_2.Controls.Add(Me.FRM_NSLConstantCalculation)
		Me._FRM_TabFolder_2.Controls.Add(Me.CMB_ViscModel)
		Me._FRM_TabFolder_2.Controls.Add(Me.IMG_PowerLaw)
		Me._FRM_TabFolder_2.Controls.Add(Me.IMG_Bingham)
		Me._FRM_TabFolder_2.Controls.Add(Me.Label1)
		Me._FRM_TabFolder_2.Controls.Add(Me.FRM_PulpStock)
		Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
		Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_2.Size = New System.Drawing.Size(771, 454)
		Me._FRM_TabFolder_2.TabIndex = 0
		Me.TXT_NewtonianOnlyWarning.BackColor = System.Drawing.SystemColors.Control
		Me.TXT_NewtonianOnlyWarning.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.TXT_NewtonianOnlyWarning.ForeColor = System.Drawing.Color.Red
		Me.TXT_NewtonianOnlyWarning.Location = New System.Drawing.Point(106, 57)
		Me.TXT_NewtonianOnlyWarning.Name = "TXT_NewtonianOnlyWarning"
		Me.TXT_NewtonianOnlyWarning.Size = New System.Drawing.Size(395, 13)
		Me.TXT_NewtonianOnlyWarning.TabIndex = 5
		Me.TXT_NewtonianOnlyWarning.Text = "Note: When heat transfer is enabled only Newtonian fluids can be modeled"
		Me.FRM_Nonnewtonian.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.FRM_Nonnewtonian.Controls.Add(Me.LBL_PlasticViscosity)
		Me.FRM_Nonnewtonian.Controls.Add(Me.CMB_ViscModelUnits_K)
		Me.FRM_Nonnewtonian.Controls.Add(Me.LBL_ViscModelValue_K)
		Me.FRM_Nonnewtonian.Controls.Add(Me.CMB_ViscModelUnits_n)
		Me.FRM_Nonnewtonian.Controls.Add(Me.LBL_ViscModelValue_n)
		Me.FRM_Nonnewtonian.Controls.Add(Me.TXT_ViscModelValue_K)
		Me.FRM_Nonnewtonian.Controls.Add(Me.TXT_ViscModelValue_n)
		Me.FRM_Nonnewtonian.Location = New System.Drawing.Point(14, 45)
		Me.FRM_Nonnewtonian.Name = "FRM_Nonnewtonian"
		Me.FRM_Nonnewtonian.Size = New System.Drawing.Size(491, 85)
		Me.FRM_Nonnewtonian.TabIndex = 6
		Me.LBL_PlasticViscosity.AutoSize = True
		Me.LBL_PlasticViscosity.Location = New System.Drawing.Point(332, 22)
		Me.LBL_PlasticViscosity.Name = "LBL_PlasticViscosity"
		Me.LBL_PlasticViscosity.Size = New System.Drawing.Size(88, 13)
		Me.LBL_PlasticViscosity.TabIndex = 3
		Me.LBL_PlasticViscosity.Text = "(Plastic Viscosity)"
		Me.CMB_ViscModelUnits_K.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ViscModelUnits_K.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ViscModelUnits_K.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ViscModelUnits_K.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ViscModelUnits_K.Location = New System.Drawing.Point(231, 18)
		Me.CMB_ViscModelUnits_K.Name = "CMB_ViscModelUnits_K"
		Me.CMB_ViscModelUnits_K.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ViscModelUnits_K.Size = New System.Drawing.Size(95, 21)
		Me.CMB_ViscModelUnits_K.TabIndex = 2
		Me.LBL_ViscModelValue_K.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ViscModelValue_K.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ViscModelValue_K.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ViscModelValue_K.Location = New System.Drawing.Point(10, 21)
		Me.LBL_ViscModelValue_K.Name = "LBL_ViscModelValue_K"
		Me.LBL_ViscModelValue_K.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ViscModelValue_K.Size = New System.Drawing.Size(135, 17)
		Me.LBL_ViscModelValue_K.TabIndex = 0
		Me.LBL_ViscModelValue_K.Text = "&K:"
		Me.LBL_ViscModelValue_K.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.CMB_ViscModelUnits_n.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ViscModelUnits_n.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ViscModelUnits_n.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ViscModelUnits_n.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ViscModelUnits_n.Location = New System.Drawing.Point(231, 42)
		Me.CMB_ViscModelUnits_n.Name = "CMB_ViscModelUnits_n"
		Me.CMB_ViscModelUnits_n.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ViscModelUnits_n.Size = New System.Drawing.Size(95, 21)
		Me.CMB_ViscModelUnits_n.TabIndex = 5
		Me.LBL_ViscModelValue_n.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ViscModelValue_n.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ViscModelValue_n.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ViscModelValue_n.Location = New System.Drawing.Point(10, 45)
		Me.LBL_ViscModelValue_n.Name = "LBL_ViscModelValue_n"
		Me.LBL_ViscModelValue_n.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ViscModelValue_n.Size = New System.Drawing.Size(135, 17)
		Me.LBL_ViscModelValue_n.TabIndex = 6
		Me.LBL_ViscModelValue_n.Text = "&n:"
		Me.LBL_ViscModelValue_n.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.TXT_ViscModelValue_K.AcceptsReturn = True
		Me.TXT_ViscModelValue_K.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_ViscModelValue_K.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_ViscModelValue_K.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_ViscModelValue_K.Location = New System.Drawing.Point(153, 18)
		Me.TXT_ViscModelValue_K.MaxLength = 0
		Me.TXT_ViscModelValue_K.Name = "TXT_ViscModelValue_K"
		Me.TXT_ViscModelValue_K.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_ViscModelValue_K.Size = New System.Drawing.Size(75, 20)
		Me.TXT_ViscModelValue_K.TabIndex = 1
		Me.TXT_ViscModelValue_n.AcceptsReturn = True
		Me.TXT_ViscModelValue_n.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_ViscModelValue_n.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_ViscModelValue_n.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_ViscModelValue_n.Location = New System.Drawing.Point(153, 42)
		Me.TXT_ViscModelValue_n.MaxLength = 0
		Me.TXT_ViscModelValue_n.Name = "TXT_ViscModelValue_n"
		Me.TXT_ViscModelValue_n.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_ViscModelValue_n.Size = New System.Drawing.Size(75, 20)
		Me.TXT_ViscModelValue_n.TabIndex = 4
		Me.BTN_EnterScaledData.Location = New System.Drawing.Point(30, 129)
		Me.BTN_EnterScaledData.Name = "BTN_EnterScaledData"
		Me.BTN_EnterScaledData.Size = New System.Drawing.Size(115, 21)
		Me.BTN_EnterScaledData.TabIndex = 0
		Me.BTN_EnterScaledData.Text = "Enter S&caled Data..."
		Me.BTN_EnterScaledData.UseVisualStyleBackColor = True
		Me.FRM_NSLConstantCalculation.Controls.Add(Me.BTN_NSLConstantCalculation)
		Me.FRM_NSLConstantCalculation.Controls.Add(Me.OPT_NSLConstantCalculation_Rheological)
		Me.FRM_NSLConstantCalculation.Controls.Add(Me.OPT_NSLConstantCalculation_User)
		Me.FRM_NSLConstantCalculation.Location = New System.Drawing.Point(14, 44)
		Me.FRM_NSLConstantCalculation.Name = "FRM_NSLConstantCalculation"
		Me.FRM_NSLConstantCalculation.Size = New System.Drawing.Size(214, 89)
		Me.FRM_NSLConstantCalculation.TabIndex = 3
		Me.BTN_NSLConstantCalculation.Location = New System.Drawing.Point(51, 59)
		Me.BTN_NSLConstantCalculation.Name = "BTN_NSLConstantCalculation"
		Me.BTN_NSLConstantCalculation.Size = New System.Drawing.Size(132, 21)
		Me.BTN_NSLConstantCalculation.TabIndex = 2
		Me.BTN_NSLConstantCalculation.Text = "&Calculate Constants..."
		Me.BTN_NSLConstantCalculation.UseVisualStyleBackColor = True
		Me.OPT_NSLConstantCalculation_Rheological.AutoSize = True
		Me.OPT_NSLConstantCalculation_Rheological.Location = New System.Drawing.Point(17, 40)
		Me.OPT_NSLConstantCalculation_Rheological.Name = "OPT_NSLConstantCalculation_Rheological"
		Me.OPT_NSLConstantCalculation_Rheological.Size = New System.Drawing.Size(177, 17)
		Me.OPT_NSLConstantCalculation_Rheological.TabIndex = 1
		Me.OPT_NSLConstantCalculation_Rheological.TabStop = True
		Me.OPT_NSLConstantCalculation_Rheological.Text = "Calculate from Rheolo&gical Data"
		Me.OPT_NSLConstantCalculation_Rheological.UseVisualStyleBackColor = True
		Me.OPT_NSLConstantCalculation_User.AutoSize = True
		Me.OPT_NSLConstantCalculation_User.Location = New System.Drawing.Point(17, 21)
		Me.OPT_NSLConstantCalculation_User.Name = "OPT_NSLConstantCalculation_User"
		Me.OPT_NSLConstantCalculation_User.Size = New System.Drawing.Size(137, 17)
		Me.OPT_NSLConstantCalculation_User.TabIndex = 0
		Me.OPT_NSLConstantCalculation_User.TabStop = True
		Me.OPT_NSLConstantCalculation_User.Text = "&User Entered Constants"
		Me.OPT_NSLConstantCalculation_User.UseVisualStyleBackColor = True
		Me.CMB_ViscModel.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ViscModel.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ViscModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ViscModel.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ViscModel.Location = New System.Drawing.Point(120, 23)
		Me.CMB_ViscModel.Name = "CMB_ViscModel"
		Me.CMB_ViscModel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ViscModel.Size = New System.Drawing.Size(193, 21)
		Me.CMB_ViscModel.TabIndex = 1
		Me.IMG_PowerLaw.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.IMG_PowerLaw.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_PowerLaw.Image = CType(resources.GetObject("IMG_PowerLaw.Image"), System.Drawing.Image)
		Me.IMG_PowerLaw.Location = New System.Drawing.Point(91, 135)
		Me.IMG_PowerLaw.Name = "IMG_PowerLaw"
		Me.IMG_PowerLaw.Size = New System.Drawing.Size(230, 69)
		Me.IMG_PowerLaw.TabIndex = 161
		Me.IMG_PowerLaw.TabStop = False
		Me.IMG_PowerLaw.Visible = False
		Me.IMG_Bingham.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.IMG_Bingham.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Bingham.Image = CType(resources.GetObject("IMG_Bingham.Image"), System.Drawing.Image)
		Me.IMG_Bingham.Location = New System.Drawing.Point(91, 137)
		Me.IMG_Bingham.Name = "IMG_Bingham"
		Me.IMG_Bingham.Size = New System.Drawing.Size(201, 65)
		Me.IMG_Bingham.TabIndex = 162
		Me.IMG_Bingham.TabStop = False
		Me.IMG_Bingham.Visible = False
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(29, 27)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(96, 19)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "&Viscosity Model:"
		Me.FRM_PulpStock.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_PulpStock.Controls.Add(Me.FRM_Correction)
		Me.FRM_PulpStock.Controls.Add(Me.CMB_PulpModel)
		Me.FRM_PulpStock.Controls.Add(Me.TXT_Dryness)
		Me.FRM_PulpStock.Controls.Add(Me.Label2)
		Me.FRM_PulpStock.Controls.Add(Me.LBL_Dryness)
		Me.FRM_PulpStock.Cursor = System.Windows.Forms.Cursors.Default
		Me.FRM_PulpStock.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_PulpStock.Location = New System.Drawing.Point(14, 45)
		Me.FRM_PulpStock.Name = "FRM_PulpStock"
		Me.FRM_PulpStock.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_PulpStock.Size = New System.Drawing.Size(435, 158)
		Me.FRM_PulpStock.TabIndex = 4
		Me.FRM_Correction.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Correction.Controls.Add(Me.TXT_Correction)
		Me.FRM_Correction.Controls.Add(Me.OPT_CorrectionFactor_User)
		Me.FRM_Correction.Controls.Add(Me.OPT_CorrectionFactor_Automatic)
		Me.FRM_Correction.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Correction.Location = New System.Drawing.Point(16, 65)
		Me.FRM_Correction.Name = "FRM_Correction"
		Me.FRM_Correction.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Correction.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Correction.Size = New System.Drawing.Size(210, 72)
		Me.FRM_Correction.TabIndex = 4
		Me.FRM_Correction.TabStop = False
		Me.FRM_Correction.Text = "Correction/Safety Factor"
		Me.TXT_Correction.AcceptsReturn = True
		Me.TXT_Correction.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Correction.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Correction.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Correction.Location = New System.Drawing.Point(123, 38)
		Me.TXT_Correction.MaxLength = 0
		Me.TXT_Correction.Name = "TXT_Correction"
		Me.TXT_Correction.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Correction.Size = New System.Drawing.Size(75, 20)
		Me.TXT_Correction.TabIndex = 2
		Me.OPT_CorrectionFactor_User.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_CorrectionFactor_User.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_CorrectionFactor_User.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_CorrectionFactor_User.Location = New System.Drawing.Point(12, 39)
		Me.OPT_CorrectionFactor_User.Name = "OPT_CorrectionFactor_User"
		Me.OPT_CorrectionFactor_User.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_CorrectionFactor_User.Size = New System.Drawing.Size(108, 17)
		Me.OPT_CorrectionFactor_User.TabIndex = 1
		Me.OPT_CorrectionFactor_User.TabStop = True
		Me.OPT_CorrectionFactor_User.Tag = "1"
		Me.OPT_CorrectionFactor_User.Text = "User Spe&cified"
		Me.OPT_CorrectionFactor_User.UseVisualStyleBackColor = False
		Me.OPT_CorrectionFactor_Automatic.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_CorrectionFactor_Automatic.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_CorrectionFactor_Automatic.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_CorrectionFactor_Automatic.Location = New System.Drawing.Point(12, 20)
		Me.OPT_CorrectionFactor_Automatic.Name = "OPT_CorrectionFactor_Automatic"
		Me.OPT_CorrectionFactor_Automatic.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_CorrectionFactor_Automatic.Size = New System.Drawing.Size(194, 17)
		Me.OPT_CorrectionFactor_Automatic.TabIndex = 0
		Me.OPT_CorrectionFactor_Automatic.TabStop = True
		Me.OPT_CorrectionFactor_Automatic.Tag = "0"
		Me.OPT_CorrectionFactor_Automatic.Text = "Automatic &Based On Temperature"
		Me.OPT_CorrectionFactor_Automatic.UseVisualStyleBackColor = False
		Me.CMB_PulpModel.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_PulpModel.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_PulpModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_PulpModel.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_PulpModel.Location = New System.Drawing.Point(52, 13)
		Me.CMB_PulpModel.Name = "CMB_PulpModel"
		Me.CMB_PulpModel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_PulpModel.Size = New System.Drawing.Size(374, 21)
		Me.CMB_PulpModel.TabIndex = 0
		Me.TXT_Dryness.AcceptsReturn = True
		Me.TXT_Dryness.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Dryness.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Dryness.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Dryness.Location = New System.Drawing.Point(188, 37)
		Me.TXT_Dryness.MaxLength = 0
		Me.TXT_Dryness.Name = "TXT_Dryness"
		Me.TXT_Dryness.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Dryness.Size = New System.Drawing.Size(75, 20)
		Me.TXT_Dryness.TabIndex = 2
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(17, 17)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(91, 13)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "Type:"
		Me.LBL_Dryness.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Dryness.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Dryness.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Dryness.Location = New System.Drawing.Point(17, 40)
		Me.LBL_Dryness.Name = "LBL_Dryness"
		Me.LBL_Dryness.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Dryness.Size = New System.Drawing.Size(166, 18)
		Me.LBL_Dryness.TabIndex = 3
		Me.LBL_Dryness.Text = "P&ulp Consistency (% oven-dried):"
		Me.SSTab_SystemData.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.SSTab_SystemData.Appearance.PageClient.Options.UseBackColor = True
		Me.SSTab_SystemData.Controls.Add(Me._FRM_TabFolder_3)
		Me.SSTab_SystemData.Name = "SSTab_SystemData"
		Me.SSTab_SystemData.Size = New System.Drawing.Size(771, 454)
		Me.SSTab_SystemData.TabVisible = True
		Me.SSTab_SystemData.Text = "S&ystem Data"
		Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Environment)
		Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Transition)
		Me._FRM_TabFolder_3.Controls.Add(Me.FRM_NSLFittings)
		Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
		Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_3.Size = New System.Drawing.Size(771, 454)
		Me._FRM_TabFolder_3.TabIndex = 0
		Me.FRM_Environment.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Environment.Controls.Add(Me.BTN_PAmbientTable)
		Me.FRM_Environment.Controls.Add(Me.TXT_SubZeroDensity)
		Me.FRM_Environment.Controls.Add(Me.CMB_SubZeroDensityUnits)
		Me.FRM_Environment.Controls.Add(Me.LBL_SubZeroDensity)
		Me.FRM_Environment.Controls.Add(Me.OPT_PAmbientTable)
		Me.FRM_Environment.Controls.Add(Me.OPT_SubZeroDensity)
		Me.FRM_Environment.Controls.Add(Me.OPT_ConstantAmbientPressure)
		Me.FRM_Environment.Controls.Add(Me.BTN_VariableG)
		Me.FRM_Environment.Controls.Add(Me.TXT_AmbientPressure)
		Me.FRM_Environment.Controls.Add(Me.CMB_AmbientPressureUnits)
		Me.FRM_Environment.Controls.Add(Me.TXT_Gravity)
		Me.FRM_Environment.Controls.Add(Me.LBL_AmbientPressure)
		Me.FRM_Environment.Controls.Add(Me.LBL_Gravity)
		Me.FRM_Environment.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Environment.Location = New System.Drawing.Point(15, 12)
		Me.FRM_Environment.Name = "FRM_Environment"
		Me.FRM_Environment.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Environment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Environment.Size = New System.Drawing.Size(351, 194)
		Me.FRM_Environment.TabIndex = 0
		Me.FRM_Environment.TabStop = False
		Me.FRM_Environment.Text = "Environmental Properties"
		Me.BTN_PAmbientTable.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_PAmbientTable.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_PAmbientTable.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_PAmbientTable.Location = New System.Drawing.Point(244, 71)
		Me.BTN_PAmbientTable.Name = "BTN_PAmbientTable"
		Me.BTN_PAmbientTable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_PAmbientTable.Size = New System.Drawing.Size(95, 21)
		Me.BTN_PAmbientTable.TabIndex = 3
		Me.BTN_PAmbientTable.Text = "Enter Data..."
		Me.BTN_PAmbientTable.UseVisualStyleBackColor = False
		Me.TXT_SubZeroDensity.AcceptsReturn = True
		Me.TXT_SubZeroDensity.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_SubZeroDensity.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_SubZeroDensity.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_SubZeroDensity.Location = New System.Drawing.Point(114, 127)
		Me.TXT_SubZeroDensity.MaxLength = 0
		Me.TXT_SubZeroDensity.Name = "TXT_SubZeroDensity"
		Me.TXT_SubZeroDensity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_SubZeroDensity.Size = New System.Drawing.Size(67, 20)
		Me.TXT_SubZeroDensity.TabIndex = 8
		Me.CMB_SubZeroDensityUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_SubZeroDensityUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_SubZeroDensityUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_SubZeroDensityUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_SubZeroDensityUnits.Location = New System.Drawing.Point(187, 127)
		Me.CMB_SubZeroDensityUnits.Name = "CMB_SubZeroDensityUnits"
		Me.CMB_SubZeroDensityUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_SubZeroDensityUnits.Size = New System.Drawing.Size(95, 21)
		Me.CMB_SubZeroDensityUnits.TabIndex = 9
		Me.LBL_SubZeroDensity.AutoSize = True
		Me.LBL_SubZeroDensity.BackColor = System.Drawing.Color.Transparent
		Me.LBL_SubZeroDensity.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SubZeroDensity.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SubZeroDensity.Location = New System.Drawing.Point(12, 128)
		Me.LBL_SubZeroDensity.Name = "LBL_SubZeroDensity"
		Me.LBL_SubZeroDensity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SubZeroDensity.Size = New System.Drawing.Size(92, 13)
		Me.LBL_SubZeroDensity.TabIndex = 7
		Me.LBL_SubZeroDensity.Text = "&Sub-Zero Density:"
		Me.OPT_PAmbientTable.AutoSize = True
		Me.OPT_PAmbientTable.Location = New System.Drawing.Point(15, 71)
		Me.OPT_PAmbientTable.Name = "OPT_PAmbientTable"
		Me.OPT_PAmbientTable.Size = New System.Drawing.Size(201, 17)
		Me.OPT_PAmbientTable.TabIndex = 2
		Me.OPT_PAmbientTable.TabStop = True
		Me.OPT_PAmbientTable.Text = "Ambient Pressure vs. Elevation &Table"
		Me.OPT_PAmbientTable.UseVisualStyleBackColor = True
		Me.OPT_SubZeroDensity.AutoSize = True
		Me.OPT_SubZeroDensity.Location = New System.Drawing.Point(15, 48)
		Me.OPT_SubZeroDensity.Name = "OPT_SubZeroDensity"
		Me.OPT_SubZeroDensity.Size = New System.Drawing.Size(233, 17)
		Me.OPT_SubZeroDensity.TabIndex = 1
		Me.OPT_SubZeroDensity.TabStop = True
		Me.OPT_SubZeroDensity.Text = "Use Specified Density Below &Zero Elevation"
		Me.OPT_SubZeroDensity.UseVisualStyleBackColor = True
		Me.OPT_ConstantAmbientPressure.AutoSize = True
		Me.OPT_ConstantAmbientPressure.Location = New System.Drawing.Point(15, 25)
		Me.OPT_ConstantAmbientPressure.Name = "OPT_ConstantAmbientPressure"
		Me.OPT_ConstantAmbientPressure.Size = New System.Drawing.Size(152, 17)
		Me.OPT_ConstantAmbientPressure.TabIndex = 0
		Me.OPT_ConstantAmbientPressure.TabStop = True
		Me.OPT_ConstantAmbientPressure.Text = "&Constant Ambient Pressure"
		Me.OPT_ConstantAmbientPressure.UseVisualStyleBackColor = True
		Me.BTN_VariableG.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_VariableG.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_VariableG.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_VariableG.Location = New System.Drawing.Point(244, 163)
		Me.BTN_VariableG.Name = "BTN_VariableG"
		Me.BTN_VariableG.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_VariableG.Size = New System.Drawing.Size(94, 21)
		Me.BTN_VariableG.TabIndex = 12
		Me.BTN_VariableG.Text = "Variable G..."
		Me.BTN_VariableG.UseVisualStyleBackColor = False
		Me.BTN_VariableG.Visible = False
		Me.TXT_AmbientPressure.AcceptsReturn = True
		Me.TXT_AmbientPressure.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_AmbientPressure.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_AmbientPressure.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_AmbientPressure.Location = New System.Drawing.Point(114, 100)
		Me.TXT_AmbientPressure.MaxLength = 0
		Me.TXT_AmbientPressure.Name = "TXT_AmbientPressure"
		Me.TXT_AmbientPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_AmbientPressure.Size = New System.Drawing.Size(67, 20)
		Me.TXT_AmbientPressure.TabIndex = 5
		Me.CMB_AmbientPressureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_AmbientPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_AmbientPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_AmbientPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_AmbientPressureUnits.Location = New System.Drawing.Point(187, 100)
		Me.CMB_AmbientPressureUnits.Name = "CMB_AmbientPressureUnits"
		Me.CMB_AmbientPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_AmbientPressureUnits.Size = New System.Drawing.Size(95, 21)
		Me.CMB_AmbientPressureUnits.TabIndex = 6
		Me.TXT_Gravity.AcceptsReturn = True
		Me.TXT_Gravity.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Gravity.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Gravity.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Gravity.Location = New System.Drawing.Point(171, 163)
		Me.TXT_Gravity.MaxLength = 0
		Me.TXT_Gravity.Name = "TXT_Gravity"
		Me.TXT_Gravity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Gravity.Size = New System.Drawing.Size(67, 20)
		Me.TXT_Gravity.TabIndex = 11
		Me.LBL_AmbientPressure.AutoSize = True
		Me.LBL_AmbientPressure.BackColor = System.Drawing.Color.Transparent
		Me.LBL_AmbientPressure.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_AmbientPressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_AmbientPressure.Location = New System.Drawing.Point(12, 102)
		Me.LBL_AmbientPressure.Name = "LBL_AmbientPressure"
		Me.LBL_AmbientPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_AmbientPressure.Size = New System.Drawing.Size(92, 13)
		Me.LBL_AmbientPressure.TabIndex = 4
		Me.LBL_AmbientPressure.Text = "&Ambient Pressure:"
		Me.LBL_Gravity.AutoSize = True
		Me.LBL_Gravity.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Gravity.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Gravity.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Gravity.Location = New System.Drawing.Point(12, 166)
		Me.LBL_Gravity.Name = "LBL_Gravity"
		Me.LBL_Gravity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Gravity.Size = New System.Drawing.Size(153, 13)
		Me.LBL_Gravity.TabIndex = 10
		Me.LBL_Gravity.Text = "&Gravitational Acceleration (g's):"
		Me.FRM_Transition.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Transition.Controls.Add(Me.TXT_Turbulent)
		Me.FRM_Transition.Controls.Add(Me.TXT_Laminar)
		Me.FRM_Transition.Controls.Add(Me.Label5)
		Me.FRM_Transition.Controls.Add(Me.Label4)
		Me.FRM_Transition.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Transition.Location = New System.Drawing.Point(15, 212)
		Me.FRM_Transition.Name = "FRM_Transition"
		Me.FRM_Transition.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Transition.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Transition.Size = New System.Drawing.Size(351, 77)
		Me.FRM_Transition.TabIndex = 1
		Me.FRM_Transition.TabStop = False
		Me.FRM_Transition.Text = "Transition Reynolds Numbers"
		Me.TXT_Turbulent.AcceptsReturn = True
		Me.TXT_Turbulent.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Turbulent.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Turbulent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Turbulent.Location = New System.Drawing.Point(268, 45)
		Me.TXT_Turbulent.MaxLength = 0
		Me.TXT_Turbulent.Name = "TXT_Turbulent"
		Me.TXT_Turbulent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Turbulent.Size = New System.Drawing.Size(67, 20)
		Me.TXT_Turbulent.TabIndex = 3
		Me.TXT_Laminar.AcceptsReturn = True
		Me.TXT_Laminar.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Laminar.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Laminar.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Laminar.Location = New System.Drawing.Point(268, 19)
		Me.TXT_Laminar.MaxLength = 0
		Me.TXT_Laminar.Name = "TXT_Laminar"
		Me.TXT_Laminar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Laminar.Size = New System.Drawing.Size(67, 20)
		Me.TXT_Laminar.TabIndex = 1
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(16, 48)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(254, 17)
		Me.Label5.TabIndex = 2
		Me.Label5.Text = "T&urbulent Flow for Reynolds Number Greater Than:"
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(16, 24)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(243, 17)
		Me.Label4.TabIndex = 0
		Me.Label4.Text = "Laminar Flow for &Reynolds Number Less Than:"
		Me.FRM_NSLFittings.Controls.Add(Me.CHK_ATKFImproved)
		Me.FRM_NSLFittings.Controls.Add(Me.BTN_SetAsDefault)
		Me.FRM_NSLFittings.Controls.Add(Me.BTN_UserDefault)
		Me.FRM_NSLFittings.Controls.Add(Me.BTN_NonNewtonianAppDefault)
		Me.FRM_NSLFittings.Controls.Add(Me.CHK_ATKFInTurbulent)
		Me.FRM_NSLFittings.Controls.Add(Me.FRM_NonNewtonianJctsApply)
		Me.FRM_NSLFittings.Controls.Add(Me.FRM_KNonNewtonian)
		Me.FRM_NSLFittings.Controls.Add(Me.BTN_ATKFInfo)
		Me.FRM_NSLFittings.Controls.Add(Me.TXT_ATKFWarning)
		Me.FRM_NSLFittings.Controls.Add(Me.OPT_Fittings_None)
		Me.FRM_NSLFittings.Controls.Add(Me.OPT_Fittings_FrictionRatio)
		Me.FRM_NSLFittings.Controls.Add(Me.OPT_Fittings_EqLen)
		Me.FRM_NSLFittings.Location = New System.Drawing.Point(375, 12)
		Me.FRM_NSLFittings.Name = "FRM_NSLFittings"
		Me.FRM_NSLFittings.Size = New System.Drawing.Size(376, 429)
		Me.FRM_NSLFittings.TabIndex = 2
		Me.FRM_NSLFittings.TabStop = False
		Me.FRM_NSLFittings.Text = "Laminar and Non-Newtonian Corrections"
		Me.CHK_ATKFImproved.AutoSize = True
		Me.CHK_ATKFImproved.Location = New System.Drawing.Point(216, 45)
		Me.CHK_ATKFImproved.Name = "CHK_ATKFImproved"
		Me.CHK_ATKFImproved.Size = New System.Drawing.Size(131, 17)
		Me.CHK_ATKFImproved.TabIndex = 11
		Me.CHK_ATKFImproved.Text = "Use Improved Method"
		Me.CHK_ATKFImproved.UseVisualStyleBackColor = True
		Me.BTN_SetAsDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BTN_SetAsDefault.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SetAsDefault.Location = New System.Drawing.Point(247, 369)
		Me.BTN_SetAsDefault.Name = "BTN_SetAsDefault"
		Me.BTN_SetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SetAsDefault.Size = New System.Drawing.Size(110, 21)
		Me.BTN_SetAsDefault.TabIndex = 9
		Me.BTN_SetAsDefault.Text = "&Set as Default"
		Me.BTN_SetAsDefault.UseVisualStyleBackColor = False
		Me.BTN_UserDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BTN_UserDefault.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_UserDefault.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_UserDefault.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_UserDefault.Location = New System.Drawing.Point(131, 369)
		Me.BTN_UserDefault.Name = "BTN_UserDefault"
		Me.BTN_UserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_UserDefault.Size = New System.Drawing.Size(110, 21)
		Me.BTN_UserDefault.TabIndex = 8
		Me.BTN_UserDefault.Text = "&User Default"
		Me.BTN_UserDefault.UseVisualStyleBackColor = False
		Me.BTN_NonNewtonianAppDefault.Location = New System.Drawing.Point(15, 369)
		Me.BTN_NonNewtonianAppDefault.Name = "BTN_NonNewtonianAppDefault"
		Me.BTN_NonNewtonianAppDefault.Size = New System.Drawing.Size(110, 21)
		Me.BTN_NonNewtonianAppDefault.TabIndex = 7
		Me.BTN_NonNewtonianAppDefault.Text = "Fathom Default"
		Me.BTN_NonNewtonianAppDefault.UseVisualStyleBackColor = False
		Me.CHK_ATKFInTurbulent.AutoSize = True
		Me.CHK_ATKFInTurbulent.Location = New System.Drawing.Point(36, 45)
		Me.CHK_ATKFInTurbulent.Name = "CHK_ATKFInTurbulent"
		Me.CHK_ATKFInTurbulent.Size = New System.Drawing.Size(171, 17)
		Me.CHK_ATKFInTurbulent.TabIndex = 2
		Me.CHK_ATKFInTurbulent.Text = "Also Apply in Turbulent Regi&on"
		Me.CHK_ATKFInTurbulent.UseVisualStyleBackColor = True
		Me.FRM_NonNewtonianJctsApply.Controls.Add(Me.BTN_NonNewtonianJctsNone)
		Me.FRM_NonNewtonianJctsApply.Controls.Add(Me.BTN_NonNewtonianJctsAll)
		Me.FRM_NonNewtonianJctsApply.Controls.Add(Me.LST_NonNewtonianJctApply)
		Me.FRM_NonNewtonianJctsApply.Location = New System.Drawing.Point(15, 201)
		Me.FRM_NonNewtonianJctsApply.Name = "FRM_NonNewtonianJctsApply"
		Me.FRM_NonNewtonianJctsApply.Size = New System.Drawing.Size(343, 164)
		Me.FRM_NonNewtonianJctsApply.TabIndex = 6
		Me.FRM_NonNewtonianJctsApply.TabStop = False
		Me.FRM_NonNewtonianJctsApply.Text = "Apply Corrections To These &Junction Types:"
		Me.BTN_NonNewtonianJctsNone.Location = New System.Drawing.Point(54, 133)
		Me.BTN_NonNewtonianJctsNone.Name = "BTN_NonNewtonianJctsNone"
	End Sub
	End Class
