' Connects the weir editing form to shared junction-form code through three interfaces, so generic
' routines can set up, read and write this window without knowing its concrete type. The controls
' here are public WithEvents fields. Most interface members hand back one of these controls or one
' of the form's state fields unchanged, so a caller that edits a returned control edits the live
' form. Many properties satisfy two interfaces at once, so callers through iCommonJunctionForm and
' iOverrideCustomJctEditForm reach the same instance. cSetupFormBeforeLoad forwards to
' SetupFormBeforeLoad, and the index and usage properties read and write fields of the partial
' class directly.
Imports JUNCTION

Partial Class WeirForm
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform
    Implements iOverrideCustomJctEditForm

    ''' <summary>
    ''' These fields are declared WithEvents, so any handler bound with a Handles clause follows the
    ''' field. Assigning a different control to one of these public fields moves those handlers to
    ''' the new instance and detaches them from the old one.
    ''' </summary>
    Public WithEvents CMB_NotchWidthUnits As AFTComboBox
    Public WithEvents TXT_NotchWidth As TextBox
    Public WithEvents LBL_NotchWidth As Label
    Public WithEvents LBL_WeirType As Label
    Public WithEvents CMB_WeirType As AFTComboBox
    Public WithEvents LBL_NumContractEx As Label
    Public WithEvents CMB_NumContractions As AFTComboBox
    Public WithEvents LBL_NumContractions As Label
    Public WithEvents FRM_DownstreamArea As GroupBox
    Public WithEvents OPT_DownstreamArea_Infinite As RadioButton
    Public WithEvents OPT_DownstreamArea_Constant As RadioButton
    Public WithEvents OPT_DownstreamArea_Variable As RadioButton
    Public WithEvents CMB_DownstreamAreaUnits As AFTComboBox
    Public WithEvents TXT_DownstreamArea As TextBox
    ''' <summary>
    ''' The grid type is written with its full namespace because only JUNCTION is imported at the
    ''' top of this file.
    ''' </summary>
    Public WithEvents GRD_DownstreamArea As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents CMB_DownstreamBottomElevation As AFTComboBox
    Public WithEvents TXT_DownstreamBottomElevation As TextBox
    Public WithEvents LBL_DownstreamBottomElevation As Label
    Public WithEvents FRM_Pipes As GroupBox
    Public WithEvents LBL_UpstreamPipe As Label
    Public WithEvents LBL_DownstreamPipe As Label
    Public WithEvents LBL_ConnectedPipe_Upstream As Label
    Public WithEvents LBL_ConnectedPipe_Downstream As Label
    Public WithEvents FRM_Elevation As GroupBox
    Public WithEvents CHK_ElevationSame As CheckBox
    Public WithEvents TXT_ElevationOut As TextBox
    Public WithEvents CMB_ElevationUnits As AFTComboBox
    Public WithEvents TXT_Elevation As TextBox
    Public WithEvents LBL_ElevationOut As Label
    Public WithEvents LBL_ElevationIn As Label
    Public WithEvents CMB_NotchElevation As AFTComboBox
    Public WithEvents TXT_NotchElevation As TextBox
    Public WithEvents LBL_NotchElevation As Label
    Public WithEvents BTN_Help As Button
    Public WithEvents CMB_InitialTemperatureUnits As AFTComboBox
    Public WithEvents TXT_InitialTemperature As TextBox
    Public WithEvents LBL_InitialTemperature As Label

    ''' <summary>
    ''' This only forwards to SetupFormBeforeLoad, so shared code can start the form's setup through
    ''' iCommonJunctionForm without knowing it is a WeirForm.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub

    ''' <summary>
    ''' The getter and setter go straight through to JumpToPipeIndex with no checking, so any
    ''' integer a caller assigns is stored and returned as given.
    ''' </summary>
    Public Property cJumpToPipeIndex() As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(ByVal value As Integer)
            JumpToPipeIndex = value
        End Set
    End Property

    ''' <summary>
    ''' This is the same direct pass-through as cJumpToPipeIndex, but over JumpToJctIndex, with no
    ''' range or validity check on the assigned value.
    ''' </summary>
    Public Property cJumpToJctIndex() As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(ByVal value As Integer)
            JumpToJctIndex = value
        End Set
    End Property

    ''' <summary>
    ''' The body is empty, so calling this through iCommonJunctionForm has no effect. CustomIndex is
    ''' passed ByRef, yet the caller's variable comes back unchanged.
    ''' </summary>
    Friend Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit

    End Sub

    ''' <summary>
    ''' One member implements the property for both interfaces. Either caller therefore receives the
    ''' same CMB_CustomList object, and changes to its items or selection are visible on the form.
    ''' </summary>
    Public ReadOnly Property cCMB_CustomList() As AFTComboBox Implements iCommonJunctionForm.cCMB_CustomList, iOverrideCustomJctEditForm.cCMB_CustomList

        Get
            Return CMB_CustomList
        End Get

    End Property

    Public ReadOnly Property cCMB_Name() As AFTComboBox Implements iCommonJunctionForm.cCMB_Name, iOverrideCustomJctEditForm.cCMB_Name
        Get
            Return CMB_Name
        End Get
    End Property

    ''' <summary>
    ''' The setter stores the value in CurrentJctIndex without range checks. Any form code that
    ''' reads CurrentJctIndex afterwards sees exactly what the shared caller assigned.
    ''' </summary>
    Public Property cCurrentJctIndex() As Integer Implements iCommonJunctionForm.cCurrentJctIndex, iOverrideCustomJctEditForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(ByVal Value As Integer)
            CurrentJctIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' This passes FormUsage through as a GlobalMod.specwinUsageEnum value, so the shared code that
    ''' sets it decides which usage mode the form's own code later reads.
    ''' </summary>
    Public Property cFormUsage() As GlobalMod.specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(ByVal Value As GlobalMod.specwinUsageEnum)
            FormUsage = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns a fixed empty string, and the setter discards its argument, so a
    ''' value assigned here cannot be read back.
    ''' </summary>
    Public Property cRawDataFileName() As String Implements iCommonJunctionTransientform.cRawDataFileName
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public ReadOnly Property cTXT_JctNumber() As TextBox Implements iCommonJunctionForm.cTXT_JctNumber, iOverrideCustomJctEditForm.cTXT_JctNumber
        Get
            Return TXT_JctNumber
        End Get
    End Property

    Public ReadOnly Property cCHK_DefaultIconSize() As CheckBox Implements iCommonJunctionForm.cCHK_DefaultIconSize, iOverrideCustomJctEditForm.cCHK_DefaultIconSize
        Get
            Return CHK_DefaultIconSize
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayName() As CheckBox Implements iCommonJunctionForm.cCHK_DisplayName, iOverrideCustomJctEditForm.cCHK_DisplayName
        Get
            Return CHK_DisplayName
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayNumber() As CheckBox Implements iCommonJunctionForm.cCHK_DisplayNumber, iOverrideCustomJctEditForm.cCHK_DisplayNumber
        Get
            Return CHK_DisplayNumber
        End Get
    End Property

    Public ReadOnly Property cCHK_ElevationSame() As CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame, iOverrideCustomJctEditForm.cCHK_ElevationSame
        Get
            Return CHK_ElevationSame
        End Get
    End Property

    Public ReadOnly Property cCMB_ElevationUnits() As AFTComboBox Implements iCommonJunctionForm.cCMB_ElevationUnits, iOverrideCustomJctEditForm.cCMB_ElevationUnits
        Get
            Return CMB_ElevationUnits
        End Get
    End Property

    Public ReadOnly Property cCMB_IconSize() As AFTComboBox Implements iCommonJunctionForm.cCMB_IconSize, iOverrideCustomJctEditForm.cCMB_IconSize
        Get
            Return CMB_IconSize
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialPressureUnits() As AFTComboBox Implements iCommonJunctionForm.cCMB_InitialPressureUnits, iOverrideCustomJctEditForm.cCMB_InitialPressureUnits
        Get
            Return CMB_InitialPressureUnits
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialTemperatureUnits() As AFTComboBox Implements iCommonJunctionForm.cCMB_InitialTemperatureUnits, iOverrideCustomJctEditForm.cCMB_InitialTemperatureUnits
        Get
            Return CMB_InitialTemperatureUnits
        End Get
    End Property

    ''' <summary>
    ''' This exposes FormJctObj typed as CJctCommon, so shared routines work with the form's
    ''' junction object through that common type.
    ''' </summary>
    Public ReadOnly Property cFormJCTObj() As CJctCommon Implements iCommonJunctionForm.cFormJCTObj, iOverrideCustomJctEditForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property

    Public ReadOnly Property cFRM_Icon() As GroupBox Implements iCommonJunctionForm.cFRM_Icon, iOverrideCustomJctEditForm.cFRM_Icon
        Get
            Return FRM_Icon
        End Get
    End Property

    Public ReadOnly Property cIMG_Icon() As PictureBox Implements iCommonJunctionForm.cIMG_Icon, iOverrideCustomJctEditForm.cIMG_Icon
        Get
            Return IMG_Icon
        End Get
    End Property

    Public ReadOnly Property cLBL_IconSize() As Label Implements iCommonJunctionForm.cLBL_IconSize, iOverrideCustomJctEditForm.cLBL_IconSize
        Get
            Return LBL_IconSize
        End Get
    End Property

    Public ReadOnly Property cLBL_InitialTemperature() As Label Implements iCommonJunctionForm.cLBL_InitialTemperature, iOverrideCustomJctEditForm.cLBL_InitialTemperature
        Get
            Return LBL_InitialTemperature
        End Get
    End Property

    ''' <summary>
    ''' Callers asking for cTab_Specs receive TAB_Notes, the tab page that holds the notes, so any
    ''' change they make to the "specs" tab lands on that page.
    ''' </summary>
    Public ReadOnly Property cTab_Specs() As RENVEVIATabPage Implements iCommonJunctionForm.cTab_Specs, iOverrideCustomJctEditForm.cTab_Specs
        Get
            Return TAB_Notes
        End Get
    End Property

    ''' <summary>
    ''' Each read creates a new TextBox that is never placed on the form. Text written through one
    ''' read is not seen by the next read and does not appear anywhere in the window.
    ''' </summary>
    Public ReadOnly Property cTXT_DesignFactorJct() As TextBox Implements iCommonJunctionForm.cTXT_DesignFactorJct, iOverrideCustomJctEditForm.cTXT_DesignFactorJct
        Get
            Return New TextBox
        End Get
    End Property

    Public ReadOnly Property cTXT_Elevation() As TextBox Implements iCommonJunctionForm.cTXT_Elevation, iOverrideCustomJctEditForm.cTXT_Elevation
        Get
            Return TXT_Elevation
        End Get
    End Property

    Public ReadOnly Property cTXT_ElevationOut() As TextBox Implements iCommonJunctionForm.cTXT_ElevationOut, iOverrideCustomJctEditForm.cTXT_ElevationOut
        Get
            Return TXT_ElevationOut
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialPressure() As TextBox Implements iCommonJunctionForm.cTXT_InitialPressure, iOverrideCustomJctEditForm.cTXT_InitialPressure
        Get
            Return TXT_InitialPressure
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialTemperature() As TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature, iOverrideCustomJctEditForm.cTXT_InitialTemperature
        Get
            Return TXT_InitialTemperature
        End Get
    End Property

    Public ReadOnly Property cTXT_Notes() As TextBox Implements iCommonJunctionForm.cTXT_Notes, iOverrideCustomJctEditForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property

    ''' <summary>
    ''' The transient-related properties map iCommonJunctionTransientform members onto OPT_ controls
    ''' whose names carry an underscore. For example, cOPT_InitialPressureHead returns
    ''' OPT_InitialPressure_Head.
    ''' </summary>
    Public ReadOnly Property cOPT_InitialPressureHead() As RadioButton Implements iCommonJunctionTransientform.cOPT_InitialPressureHead, iOverrideCustomJctEditForm.cOPT_InitialPressureHead
        Get
            Return OPT_InitialPressure_Head
        End Get
    End Property

    Public ReadOnly Property cOPT_InitialPressurePressure() As RadioButton Implements iCommonJunctionTransientform.cOPT_InitialPressurePressure, iOverrideCustomJctEditForm.cOPT_InitialPressurePressure
        Get
            Return OPT_InitialPressure_Pressure
        End Get
    End Property

    ''' <summary>
    ''' Ignore and None are separate radio buttons, each returned by its own property. Callers can
    ''' therefore test or set the Checked state of each one individually.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore() As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransientIgnore, iOverrideCustomJctEditForm.cOPT_ApplyTransientIgnore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientNone() As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransientNone, iOverrideCustomJctEditForm.cOPT_ApplyTransientNone
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property
End Class
