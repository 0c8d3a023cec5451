' Declares the controls and per-instance state fields of a weir junction editing form, as one part
' of a partial designer-generated class that implements three junction form interfaces; Option
' Strict Off allows implicit narrowing conversions and late binding.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports ExtensionMethods

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class WeirForm
    Inherits System.Windows.Forms.Form
    Implements JUNCTION.iCommonJunctionForm
    Implements JUNCTION.iCommonJunctionTransientform
    Implements JUNCTION.iOverrideCustomJctEditForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' These controls are declared WithEvents so that handlers with Handles clauses can bind to
    ''' their events; ToolTip1 above is a plain field and cannot be bound that way.
    ''' </summary>
    Friend WithEvents FRM_UpstreamDef As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_DownstreamDef As System.Windows.Forms.GroupBox
    Friend WithEvents IML_WeirTypes As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_EditDownstreamAreaGrid As CodeBase.RENVEVIAButtonSplit
    Friend WithEvents BTN_EditUpstreamAreaGrid As CodeBase.RENVEVIAButtonSplit
    Friend WithEvents BTN_EditTransGrid_FirstTransient As CodeBase.RENVEVIAButtonSplit
    Friend WithEvents BTN_EditTransGrid_SecondTransient As CodeBase.RENVEVIAButtonSplit

    ''' <summary>
    ''' Both flags start False, as every Boolean field does, until code sets them.
    ''' </summary>
    Friend AFTComboBoxesInitialized As Boolean
    Friend AFTListBoxesInitialized As Boolean

    Private mvarFormUsage As GlobalMod.specwinUsageEnum
    Private LoadFlag As Boolean
    Private CloseFormFlag As Boolean
    Private HighlightOn As Boolean
    Private Popup As Integer
    ''' <summary>
    ''' Friend scope makes the junction object reachable from other code in the same assembly, not
    ''' only from this form.
    ''' </summary>
    Friend FormJctObj As CodeBase.CJctCommon
    Private OriginalCustomData As String
    Private GridLeftShow As Single
    Private GridClickY As Single
    Private PreviousType As Integer
    Private FillGrid As Integer
    Friend Cancelled As Boolean
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer
    ''' <summary>
    ''' This string starts as Nothing until assigned, as does the one below.
    ''' </summary>
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String 'String which contains all contents of grids with only the output time. Used to check if there are changes to model state since OK button was pushed.

    ''' <summary>
    ''' Both focus positions start at 0, the Integer default, until set.
    ''' </summary>
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer
End Class
