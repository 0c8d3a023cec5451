Partial Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmData As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mFluidData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mViscosityModelData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSystemData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSlurryData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAllData As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CMB_BedCbUnits As AFTComboBox
    Public WithEvents TXT_BedCb As System.Windows.Forms.TextBox
    Public WithEvents LBL_BedCb As System.Windows.Forms.Label
    Friend WithEvents BTN_EnterScaledData As System.Windows.Forms.Button
    Friend WithEvents FRM_NSLConstantCalculation As System.Windows.Forms.Panel
    Friend WithEvents BTN_NSLConstantCalculation As System.Windows.Forms.Button
    Friend WithEvents OPT_NSLConstantCalculation_Rheological As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_NSLConstantCalculation_User As System.Windows.Forms.RadioButton
    Friend WithEvents CMB_VSMCalcMethod As AFTComboBox
    Public WithEvents TVW_ProjectFluids As System.Windows.Forms.TreeView
    Public WithEvents LVW_AvailableFluids As System.Windows.Forms.ListView
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FRM_Nonnewtonian As System.Windows.Forms.Panel

    Friend WithEvents LBL_PlasticViscosity As System.Windows.Forms.Label
    Public WithEvents CMB_ViscModelUnits_n As AFTComboBox
    Public WithEvents CMB_ViscModelUnits_K As AFTComboBox
    Public WithEvents TXT_ViscModelValue_n As System.Windows.Forms.TextBox
    Public WithEvents TXT_ViscModelValue_K As System.Windows.Forms.TextBox
    Public WithEvents LBL_ViscModelValue_n As System.Windows.Forms.Label
    Public WithEvents LBL_ViscModelValue_K As System.Windows.Forms.Label
    Friend WithEvents OPT_PAmbientTable As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_SubZeroDensity As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_ConstantAmbientPressure As System.Windows.Forms.RadioButton
    Public WithEvents BTN_PAmbientTable As System.Windows.Forms.Button
    Public WithEvents TXT_SubZeroDensity As System.Windows.Forms.TextBox
    Public WithEvents CMB_SubZeroDensityUnits As AFTComboBox
    Public WithEvents LBL_SubZeroDensity As System.Windows.Forms.Label
    Friend WithEvents FRM_NSLFittings As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_Fittings_None As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Fittings_FrictionRatio As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Fittings_EqLen As System.Windows.Forms.RadioButton
    Public WithEvents FRM_KNonNewtonian As System.Windows.Forms.GroupBox
    Public WithEvents CHK_NonNewtonianCorrectionToLosses_JctPolynomial As System.Windows.Forms.CheckBox
    Public WithEvents CHK_NonNewtonianCorrectionToLosses_JctSpecial As System.Windows.Forms.CheckBox
    Public WithEvents CHK_NonNewtonianCorrectionToLosses_JctK As System.Windows.Forms.CheckBox
    Public WithEvents CHK_NonNewtonianCorrectionToLosses_PipeLosses As System.Windows.Forms.CheckBox
    Friend WithEvents TXT_ATKFWarning As System.Windows.Forms.RichTextBox
    Friend WithEvents TXT_NewtonianOnlyWarning As System.Windows.Forms.TextBox
    Public WithEvents BTN_ATKFInfo As System.Windows.Forms.Button
    Friend WithEvents FRM_NonNewtonianJctsApply As System.Windows.Forms.GroupBox
    Friend WithEvents LST_NonNewtonianJctApply As RENVEVIACheckedListBox
    Friend WithEvents BTN_NonNewtonianJctsAll As System.Windows.Forms.Button
    Friend WithEvents BTN_NonNewtonianAppDefault As System.Windows.Forms.Button
    Friend WithEvents BTN_NonNewtonianJctsNone As System.Windows.Forms.Button
    Friend WithEvents CHK_ATKFInTurbulent As System.Windows.Forms.CheckBox

    Public WithEvents CHK_SolidBulkModulusOverride As System.Windows.Forms.CheckBox
    Public WithEvents CMB_SolidBulkModulusUnits As AFTComboBox
    Public WithEvents TXT_SolidBulkModulus As System.Windows.Forms.TextBox

End Class
