' Designer-generated partial class for a Windows form that edits a jet pump junction and
' implements JUNCTION.iCommonJunctionForm. It declares the form's input controls, such as
' elevation, supply temperature, connected pipes, name and navigation buttons. It also holds
' editing state: the CJctCommon being edited, the usage mode, jump targets and values saved on
' entry. The constructor only calls InitializeComponent, and Dispose releases the designer's
' component container.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class JetPumpForm
    Inherits System.Windows.Forms.Form
    Implements JUNCTION.iCommonJunctionForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Plain (non-WithEvents) field, so this form declares no handlers for the tooltip.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
    Public WithEvents CMB_ElevationUnits As AFTComboBox
    Public WithEvents TXT_ElevationOut As System.Windows.Forms.TextBox
    Public WithEvents CHK_ElevationSame As System.Windows.Forms.CheckBox
    Public WithEvents LBL_ElevationIn As System.Windows.Forms.Label
    Public WithEvents LBL_ElevationOut As System.Windows.Forms.Label
    Public WithEvents FRM_Elevation As System.Windows.Forms.GroupBox
    Public WithEvents LBL_ConnectedPipe_Downstream As System.Windows.Forms.Label
    Public WithEvents LBL_ConnectedPipe_Upstream As System.Windows.Forms.Label
    Public WithEvents LBL_DownstreamPipe As System.Windows.Forms.Label
    Public WithEvents LBL_UpstreamPipe As System.Windows.Forms.Label
    Public WithEvents FRM_Pipes As System.Windows.Forms.GroupBox
    Public WithEvents CMB_SameAs As AFTComboBox
    Public WithEvents BTN_Jump As System.Windows.Forms.Button
    Public WithEvents CMB_Name As AFTComboBox
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents TXT_JctNumber As System.Windows.Forms.TextBox
    Public WithEvents CMB_CustomList As AFTComboBox
    Public WithEvents CMB_SupplyTempUnits As AFTComboBox
    Public WithEvents TXT_SupplyTemp As System.Windows.Forms.TextBox
    Public WithEvents FRM_Temp As System.Windows.Forms.GroupBox
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage

    ''' <summary>
    ''' Usage mode of the form, kept as a GlobalMod.specwinUsageEnum value; OriginalCustomData
    ''' depends on it.
    ''' </summary>
    Private mvarFormUsage As GlobalMod.specwinUsageEnum
    Friend FormJctObj As CJctCommon
    Private OriginalCustomData As String 'used only when formusage=wicmodal

    Private CloseFormFlag As Boolean
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer

    Private HighlightOn As Integer

    Private LoadFlag As Boolean
    Private GridLeftShow As Single
    Private GridClickY As Single

    Friend Cancelled As Boolean


    'CurrentJctIndex holds index to current junction
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer 'This is an oink index (1 biased)
    Friend CurrentJctIndex As Integer 'This is an oink index (1 biased)

    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String
    ''' <summary>
    ''' Starts as GlobalMod.ModelSavedFlag when the form is constructed, so it holds that value
    ''' unless code sets it before it is read.
    ''' </summary>
    Public ModelSavedStateAfterClose As GlobalMod.ModelSaveFlagEnum = GlobalMod.ModelSavedFlag

    Private NumSaveDAIDs As Integer     'Used to reset selected statespecs from Formentry
    Private SaveDAIDs() As Integer  'Used to reset selected statespecs from Formentry

    Private bp As Boolean

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed resources are released only when Disposing is True; the base Dispose at the end
        ' runs in both cases.
        If Disposing Then
            ' bp becomes True on the first disposing call and stays True; nothing in this method
            ' reads it afterwards.
            If Not bp Then
                bp = True
            End If
            ' The container is checked first because components can be Nothing, and calling
            ' Dispose on it would then throw.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
End Class
