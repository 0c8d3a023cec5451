' Holds the designer-declared part of a Friend form, with public control fields for buttons, radio
' buttons, labels, a group box, a panel, a tab page, common dialogs and a tooltip. Private fields
' hold XML document and element references, default unit strings, item, project and fluid text,
' and three curve-coefficient sets for head, NPSH and efficiency, each with an availability flag
' and a coefficient count. The constructor builds the base Form and then calls
' InitializeComponent. Dispose releases the component container before the base form releases its
' own resources.
Option Explicit On
Imports MatLibFathom11
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.XtraSpreadsheet.Utils
Imports RENVEVIA
Imports System.Xml

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AEXDataTransferForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets event procedures bind to this field with Handles clauses, and assigning a
    ''' new control to the field moves those bindings to the new instance.
    ''' </summary>
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents OPT_AnalysisCase_Rated As System.Windows.Forms.RadioButton
    Public WithEvents OPT_AnalysisCase_Verification As System.Windows.Forms.RadioButton
    Public WithEvents FRM_AnalysisCase As System.Windows.Forms.GroupBox
    Public WithEvents LBL_CopyData As System.Windows.Forms.Label
    Public WithEvents LBL_GeneralData As System.Windows.Forms.Label
    Public WithEvents LBL_ItemTagNumberData As System.Windows.Forms.Label
    Public WithEvents LBL_ProjectNumberData As System.Windows.Forms.Label
    Public WithEvents LBL_ItemTagNumber As System.Windows.Forms.Label
    Public WithEvents LBL_ProjectNumber As System.Windows.Forms.Label
    Public WithEvents LBL_PumpedFluidData As System.Windows.Forms.Label
    Public WithEvents LBL_ViscosityData As System.Windows.Forms.Label
    Public WithEvents LBL_VaporPressureData As System.Windows.Forms.Label
    Public WithEvents LBL_SpecificGravityData As System.Windows.Forms.Label
    Public WithEvents LBL_FluidNameData As System.Windows.Forms.Label
    Public WithEvents LBL_Viscosity As System.Windows.Forms.Label
    Public WithEvents LBL_VaporPressure As System.Windows.Forms.Label
    Public WithEvents LBL_SpecificGravity As System.Windows.Forms.Label
    Public WithEvents LBL_FluidName As System.Windows.Forms.Label
    Public WithEvents LBL_RatedOperatingConditionData As System.Windows.Forms.Label
    Public WithEvents LBL_RatedCapacityData As System.Windows.Forms.Label
    Public WithEvents LBL_RatedCapacity As System.Windows.Forms.Label
    Public WithEvents LBL_PerformanceData As System.Windows.Forms.Label
    Public WithEvents LBL_RatedNPSHCurveDataAvailable As System.Windows.Forms.Label
    Public WithEvents LBL_RatedEffCurveDataAvailable As System.Windows.Forms.Label
    Public WithEvents LBL_RatedHeadCurveDataAvailable As System.Windows.Forms.Label
    Public WithEvents LBL_RatedNPSHCurveData As System.Windows.Forms.Label
    Public WithEvents LBL_RatedEffCurveData As System.Windows.Forms.Label
    Public WithEvents LBL_RatedHeadCurveData As System.Windows.Forms.Label
    Public WithEvents FRM_DatasheetImport As System.Windows.Forms.Panel
    Public WithEvents TAB_Import As RENVEVIATabPage
    Public WithEvents BTN_FindMaxSuction As System.Windows.Forms.Button
    Public WithEvents LBL_MaxSuctionSearchError As System.Windows.Forms.Label
    Public WithEvents LBL_CopyExportData As System.Windows.Forms.Label
    Public WithEvents LBL_MaxSuctionPressureScenario As System.Windows.Forms.Label
    Public WithEvents LBL_SelectSearchScenarios As System.Windows.Forms.Label
    Public WithEvents LBL_RatedNPSHA As System.Windows.Forms.Label
    Public WithEvents LBL_RatedHydraulicPower As System.Windows.Forms.Label
    Public WithEvents LBL_RatedDifferentialHead As System.Windows.Forms.Label
    Public WithEvents LBL_RatedSuctionPressure As System.Windows.Forms.Label
    Public WithEvents LBL_MaxSuctionPressure As System.Windows.Forms.Label
    Public WithEvents LBL_RatedSuctionPressureData As System.Windows.Forms.Label
    Public WithEvents LBL_MaxSuctionPressureData As System.Windows.Forms.Label
    Public WithEvents LBL_RatedDifferentialHeadData As System.Windows.Forms.Label
    Public WithEvents LBL_RatedHydraulicPowerData As System.Windows.Forms.Label
    Public WithEvents LBL_RatedNPSHAData As System.Windows.Forms.Label
    ''' <summary>
    ''' The dialog fields are declared without WithEvents, so Handles clauses cannot bind to their
    ''' events; any handlers would have to be attached with AddHandler.
    ''' </summary>
    Public CMDialogOpen As System.Windows.Forms.OpenFileDialog
    Public CMDialogSave As System.Windows.Forms.SaveFileDialog
    Public CMDialogFont As System.Windows.Forms.FontDialog
    Public CMDialogColor As System.Windows.Forms.ColorDialog
    Public CMDialogPrint As System.Windows.Forms.PrintDialog

    ''' <summary>
    ''' These XML references start as Nothing and are shared by every method of the form, so a value
    ''' left here by one call is still present for the next.
    ''' </summary>
    Private xmlDoc As DatasheetDocument
    Private xmlNode As XmlNode
    Private xmlElement As XmlElement
    Private xmlElement2 As XmlElement
    Private xmlElement3 As XmlElement
    Private xmlElement4 As XmlElement

    Private xmlTestElement As XmlElement
    Private xmlParentElement As XmlElement
    Private xmlChildNode As XmlElement

    ''' <summary>
    ''' Boolean fields start as False, so the form counts as not loaded and no curve as available
    ''' until code sets these flags.
    ''' </summary>
    Private PumpDatasheetIsLoaded As Boolean

    Private AEXPumpTransferFormUsage As AEXPumpTransferEnum
    Private SpecifiedMaxSuctionScenario As Boolean

    Private DefaultDensityUnits As String
    Private DefaultVolumetricFlowUnits As String
    Private DefaultLengthUnits As String
    Private DefaultPressureUnits As String
    Private DefaultPowerUnits As String
    Private DefaultTemperatureUnits As String
    Private DefaultViscosityUnits As String

    Private ItemTagNo As String
    Private ProjectNo As String
    Private FluidName As String
    Private VaporPressureBasis As String

    Private RatedHeadCurveAvailable As Boolean
    ''' <summary>
    ''' Declared without bounds, the array is Nothing until it is assigned or resized with ReDim,
    ''' and its coefficient count is kept in a separate field rather than read from the array's
    ''' length.
    ''' </summary>
    Private RatedHeadCurveCoeff() As Double
    Private NumberofHeadCurveCoefficients As Integer

    Private RatedNPSHCurveAvailable As Boolean
    Private RatedNPSHCurveCoeff() As Double
    Private NumberofNPSHCurveCoefficients As Integer

    Private RatedEffCurveAvailable As Boolean
    Private RatedEffCurveCoeff() As Double
    Private NumberofEffCurveCoefficients As Integer
    ''' <summary>
    ''' With no As clause this field is typed Object, so any value can be stored and calls on it are
    ''' late-bound, because Option Strict is not turned on in this file.
    ''' </summary>
    Private RatedEffCurveFlowUnits

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' MyBase.New runs first so the base Form is fully built before InitializeComponent
        ' executes.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call; when Disposing is
        ' False the call comes from finalization, where those objects may already be finalized.
        If Disposing Then
            ' The container stays Nothing if it was never created, so the check avoids a
            ' NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the underlying form still releases its own
        ' resources.
        MyBase.Dispose(Disposing)
    End Sub
End Class
