' Declares, as one part of a partial Form class, the slurry, solid, fluid and correction controls
' the form exposes: buttons, combo boxes, text boxes, labels, radio buttons, check boxes, group
' boxes, panels, picture boxes and a tab page. Every field is Public and WithEvents, so a Handles
' clause in the class binds to whatever instance the field currently holds, and code holding the
' form can read or replace each control. Nothing here creates or lays out a control, so each field
' stays Nothing until assigned.
Partial Class SystemPropertiesForm_Fathom
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new Button moves any Handles-bound handlers
    ''' from the old instance to the new one, and setting it to Nothing leaves no handler attached.
    ''' </summary>
    Public WithEvents BTN_CalcSlurryProps As System.Windows.Forms.Button
    ''' <summary>
    ''' Handlers bound to this field through Handles must match the event signatures of AFTComboBox,
    ''' not those of the stock ComboBox.
    ''' </summary>
    Public WithEvents CMB_SlurryConcType As AFTComboBox
    Public WithEvents CMB_SolidConcentrationUnits As AFTComboBox
    Public WithEvents TXT_SolidAmount As System.Windows.Forms.TextBox
    Public WithEvents LBL_Mus As System.Windows.Forms.Label
    Public WithEvents LBL_SlurryViscModel As System.Windows.Forms.Label
    Public WithEvents LBL_SlurryAlias As System.Windows.Forms.Label
    Public WithEvents LBL_SlurryViscosity As System.Windows.Forms.Label
    Public WithEvents LBL_SlurryDensity As System.Windows.Forms.Label
    Public WithEvents LBL_SlurryVaporPressure As System.Windows.Forms.Label
    Public WithEvents LBL_SlurryHeaderFluid As System.Windows.Forms.Label
    Public WithEvents LBL_SlurryHeaderSlurry As System.Windows.Forms.Label
    Public WithEvents LBL_SolidAmount As System.Windows.Forms.Label
    Public WithEvents LBL_ConcType As System.Windows.Forms.Label
    Public WithEvents FRM_SlurryProps As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These two radio buttons exclude each other only if they share a parent container at run
    ''' time; declaring them side by side does not link them.
    ''' </summary>
    Public WithEvents OPT_TermVelParam_K As System.Windows.Forms.RadioButton
    Public WithEvents OPT_TermVelParam_Xi As System.Windows.Forms.RadioButton
    Public WithEvents TXT_SolidTermVelParam As System.Windows.Forms.TextBox
    Public WithEvents CHK_SolidTermVelParamOverride As System.Windows.Forms.CheckBox
    Public WithEvents FRM_TermVelParam As System.Windows.Forms.GroupBox
    Public WithEvents TXT_SolidM As System.Windows.Forms.TextBox
    Public WithEvents CHK_SolidMOverride As System.Windows.Forms.CheckBox
    Public WithEvents BTN_SlurryCalcM As System.Windows.Forms.Button
    Public WithEvents OPT_SolidMCalc_User As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SolidMCalc_Calculated As System.Windows.Forms.RadioButton
    Public WithEvents FRM_MExponent As System.Windows.Forms.GroupBox
    Public WithEvents CMB_SolidD85Units As AFTComboBox
    Public WithEvents CHK_SolidD85Override As System.Windows.Forms.CheckBox
    Public WithEvents CHK_SolidD50Override As System.Windows.Forms.CheckBox
    Public WithEvents CHK_SolidDensityOverride As System.Windows.Forms.CheckBox
    Public WithEvents TXT_SolidD85 As System.Windows.Forms.TextBox
    Public WithEvents CMB_SolidD50Units As AFTComboBox
    Public WithEvents TXT_SolidD50 As System.Windows.Forms.TextBox
    Public WithEvents CMB_SolidDensityUnits As AFTComboBox
    Public WithEvents TXT_SolidDensity As System.Windows.Forms.TextBox
    Public WithEvents CMB_SolidName As AFTComboBox
    ''' <summary>
    ''' The three source options likewise act as one choice only while they sit in the same
    ''' container.
    ''' </summary>
    Public WithEvents OPT_SolidSource_User As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SolidSource_Database As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SolidSource_NoSolids As System.Windows.Forms.RadioButton
    Public WithEvents LBL_SolidD50 As System.Windows.Forms.Label
    Public WithEvents LBL_SolidProps As System.Windows.Forms.Label
    Public WithEvents LBL_SolidD85 As System.Windows.Forms.Label
    Public WithEvents LBL_SolidDensity As System.Windows.Forms.Label
    Public WithEvents FRM_SolidProps As System.Windows.Forms.GroupBox
    Public WithEvents CMB_SimpleTemperatureUnits As AFTComboBox
    Public WithEvents TXT_SimpleTemperature As System.Windows.Forms.TextBox
    Public WithEvents LBL_SimpleTempRange As System.Windows.Forms.Label
    Public WithEvents LBL_SimpleFluidWater As System.Windows.Forms.Label
    Public WithEvents LBL_SimpleFluidName As System.Windows.Forms.Label
    ''' <summary>
    ''' Visual Basic binds Handles clauses by field name, so renaming Label14 means updating every
    ''' Handles clause and reference that uses it.
    ''' </summary>
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents FRM_FluidProps As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The leading underscore is part of the identifier and must be kept in every reference.
    ''' </summary>
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Typed as RENVEVIATabPage rather than the stock TabPage; it holds no instance until one is
    ''' assigned.
    ''' </summary>
    Public WithEvents SSTab_SlurryData As RENVEVIATabPage
    Public WithEvents CMB_ViscModel As AFTComboBox
    Public WithEvents TXT_Correction As System.Windows.Forms.TextBox
    Public WithEvents OPT_CorrectionFactor_User As System.Windows.Forms.RadioButton
    Public WithEvents OPT_CorrectionFactor_Automatic As System.Windows.Forms.RadioButton
    Public WithEvents FRM_Correction As System.Windows.Forms.GroupBox
    Public WithEvents CMB_PulpModel As AFTComboBox
    Public WithEvents TXT_Dryness As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents LBL_Dryness As System.Windows.Forms.Label
    Public WithEvents FRM_PulpStock As System.Windows.Forms.Panel
    ''' <summary>
    ''' A PictureBox shows nothing until its Image property is set.
    ''' </summary>
    Public WithEvents IMG_PowerLaw As System.Windows.Forms.PictureBox
    Public WithEvents IMG_Bingham As System.Windows.Forms.PictureBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declaring a Panel field does not place it on the form; it appears only after it is added to
    ''' a Controls collection.
    ''' </summary>
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
#End Region
End Class
