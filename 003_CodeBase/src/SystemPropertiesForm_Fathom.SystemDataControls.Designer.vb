Partial Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents SSTab_ViscosityModel As RENVEVIATabPage
    Public WithEvents BTN_VariableG As Button
    Public WithEvents TXT_AmbientPressure As TextBox
    Public WithEvents CMB_AmbientPressureUnits As AFTComboBox
    Public WithEvents TXT_Gravity As TextBox
    Public WithEvents LBL_AmbientPressure As Label
    Public WithEvents LBL_Gravity As Label
    Public WithEvents FRM_Environment As GroupBox
    Public WithEvents TXT_Turbulent As TextBox
    Public WithEvents TXT_Laminar As TextBox
    Public WithEvents Label5 As Label
    Public WithEvents Label4 As Label
    Public WithEvents FRM_Transition As GroupBox
    Public WithEvents _FRM_TabFolder_3 As Panel
    Public WithEvents SSTab_SystemData As RENVEVIATabPage
    Public WithEvents SSTab As RENVEVIATab
    Public WithEvents LBL_ReadOnly As Label
#End Region
End Class
