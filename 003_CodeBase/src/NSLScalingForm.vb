' Declares the controls, context-menu items and private state fields of a Windows Forms dialog,
' builds the controls in the constructor, and releases the designer's component container on
' disposal.
Imports System.Math
Imports System.Windows.Forms.ToolStripItem
Imports DevExpress.XtraNavBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Toolbar.DropDownButton
Imports DevExpress.XtraTab
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Office.History
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class NSLScalingForm
    Inherits System.Windows.Forms.Form

    '04.20.16 log #110
    '	Added NumTurbulent global because FlowdataArrayCollection's NumTurbulent isn't seting the height of the NSL graph boxes correctly

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls, and assigning a new
    ''' control to one of these fields moves the handlers to it.
    ''' </summary>
    Friend WithEvents CMB_SlurryPressureParameter As AFTComboBox
    Friend WithEvents CMB_SlurryFlowParameter As AFTComboBox
    Friend WithEvents CMB_GraphIDUnits As AFTComboBox
    Friend WithEvents CMB_GraphPipeType As AFTComboBox
    Friend WithEvents CMB_GraphPipeSize As AFTComboBox
    Friend WithEvents CMB_GraphPipeMaterial As AFTComboBox
    Friend WithEvents FRM_SecondMaterial As System.Windows.Forms.Panel
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClearRawData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As ToolStripMenuItem
    Friend WithEvents BTN_EditGrid As RENVEVIAButtonSplit

    ''' <summary>
    ''' These fields start as False, 0 or Nothing; UniqueDiameters stays Nothing until an array is
    ''' assigned, and its count is kept separately in NumUniqueDiameters.
    ''' </summary>
    Private LoadFlag As Boolean
    Private LocalSystemPropertiesForm As SystemPropertiesForm_Fathom
    Friend Cancelled As Boolean
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer
    Private NumUniqueDiameters As Integer
    Private UniqueDiameters() As Single
    Private RhoSlurry As Single
    Private UnscaledPipeID As Single
    Private GraphHasBeenCustomizedHere As Boolean
    Private NumTurbulent As Integer

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist before anything else touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' When disposing is False (the finalizer path), managed objects are left alone;
            ' components is Nothing when the designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
