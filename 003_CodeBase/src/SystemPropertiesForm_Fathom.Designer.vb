Partial Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Instantiate the ListView column sorter and assign it to the ListView column sorter member variable
        lvwColumnSorter = New ListViewColumnSorter()
        LVW_AvailableFluids.ListViewItemSorter = lvwColumnSorter

        'Set the ForeColor of the form to the default text color
        Me.ForeColor = System.Drawing.SystemColors.WindowText

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not dp Then dp = True

            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents BTN_EditSolidDB As System.Windows.Forms.Button
    Public WithEvents OPT_SlurryType_Basic As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SlurryType_Advanced As System.Windows.Forms.RadioButton
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_EditFluids As System.Windows.Forms.Button
    Public WithEvents OPT_Database_ASMESteam As System.Windows.Forms.RadioButton
    Public WithEvents BTN_Search As System.Windows.Forms.Button
    Public WithEvents OPT_Phase_Gas As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Phase_Liquid As System.Windows.Forms.RadioButton
    Public WithEvents FRM_TorneviaPhase As System.Windows.Forms.GroupBox
    Public WithEvents CHK_ViscosityOverrideAdv As System.Windows.Forms.CheckBox
    Public WithEvents TXT_SlurryVaporPressureAdv As System.Windows.Forms.TextBox
    Public WithEvents TXT_SlurryDensityAdv As System.Windows.Forms.TextBox
    Public WithEvents TXT_SlurryViscosityAdv As System.Windows.Forms.TextBox
    Public WithEvents OPT_PropertyVariation_HTMultFluid As System.Windows.Forms.RadioButton
    Public WithEvents TXT_ThermalConductivity As System.Windows.Forms.TextBox
    Public WithEvents CMB_ThermalConductivityUnits As CodeBase.AFTComboBox
    Public WithEvents TXT_SpecificHeat As System.Windows.Forms.TextBox
    Public WithEvents CMB_SpecificHeatUnits As CodeBase.AFTComboBox
    Public WithEvents BTN_Calculate As System.Windows.Forms.Button
    Public WithEvents CMB_TemperatureUnits As CodeBase.AFTComboBox
    Public WithEvents CMB_DensityUnits As CodeBase.AFTComboBox
    Public WithEvents CMB_ViscosityUnits As CodeBase.AFTComboBox
    Public WithEvents TXT_Viscosity As System.Windows.Forms.TextBox
    Public WithEvents TXT_Density As System.Windows.Forms.TextBox
    Public WithEvents TXT_VaporPressure As System.Windows.Forms.TextBox
    Public WithEvents CMB_VaporPressureUnits As CodeBase.AFTComboBox
    Public WithEvents TXT_Temperature As System.Windows.Forms.TextBox
    Public WithEvents OPT_PropertyVariation_Constant As System.Windows.Forms.RadioButton
    Public WithEvents OPT_PropertyVariation_HT As System.Windows.Forms.RadioButton
    Public WithEvents OPT_PropertyVariation_Variable As System.Windows.Forms.RadioButton
    Public WithEvents CHK_ConstantDensity As System.Windows.Forms.CheckBox
    Public WithEvents TXT_Pressure As System.Windows.Forms.TextBox
    Public WithEvents CMB_PressureUnits As CodeBase.AFTComboBox
    Public WithEvents TXT_BulkModulus As System.Windows.Forms.TextBox
    Public WithEvents CMB_BulkModulusUnits As CodeBase.AFTComboBox
    Public WithEvents LBL_SlurryHeaderAdv As System.Windows.Forms.Label
    Public WithEvents LBL_PureFluidHeaderAdv As System.Windows.Forms.Label
    Public WithEvents LBL_ThermalConductivity As System.Windows.Forms.Label
    Public WithEvents LBL_SpecificHeat As System.Windows.Forms.Label
    Public WithEvents LBL_TempRange As System.Windows.Forms.Label
    Public WithEvents LBL_Temperature As System.Windows.Forms.Label
    Public WithEvents LBL_Viscosity As System.Windows.Forms.Label
    Public WithEvents LBL_Density As System.Windows.Forms.Label
    Public WithEvents LBL_VaporPressure As System.Windows.Forms.Label
    Public WithEvents LBL_Optional As System.Windows.Forms.Label
    Public WithEvents LBL_Pressure As System.Windows.Forms.Label
    Public WithEvents LBL_BulkModulus As System.Windows.Forms.Label
    Public WithEvents LBL_Optional_BulkModulus As System.Windows.Forms.Label
    Public WithEvents FRM_Constant As System.Windows.Forms.GroupBox
End Class
