' Designer half of a Windows Forms form. It declares the controls the form raises events from,
' Friend fields that the rest of the assembly can read or set, and private fields holding
' unit-related settings. The constructor builds the controls through InitializeComponent. Dispose
' releases the designer's component container before the base form cleans itself up.
Imports System.Collections.Generic
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports C1.Win.C1FlexGrid
Imports System.Resources
Imports RENVEVIA.Enumerations.Unit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class StartupControl
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods elsewhere in the class attach to these controls through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents BTN_CloseUnitTreeView As System.Windows.Forms.Button
    Friend WithEvents CMB_PressureUnits As CodeBase.AFTComboBox
    Friend WithEvents TXT_Pressure As System.Windows.Forms.TextBox
    Friend WithEvents LBL_FluidPressure As System.Windows.Forms.Label
    Friend WithEvents NavBarGroupPipeMaterial As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents NavBarPipeMaterial As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents OPT_UnitsCommonPlusIndustry As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_OutputLanguage As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents LBL_ModelPrefSummary As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LST_DefaultMaterial As CodeBase.AFTListBox
    Friend WithEvents LBL_DefaultMaterial As Label
    Friend WithEvents LST_Lanquage As CodeBase.AFTListBox
    Friend WithEvents LBL_PipeMatNote As Label
    Friend WithEvents CHK_UnitCompressedAir As System.Windows.Forms.CheckBox
    Friend WithEvents pnlAlert As Panel
    Friend WithEvents lnkAlert As LinkLabel
    Friend WithEvents picAlert As PictureBox
    Friend WithEvents lblAlertText As Label
    Friend WithEvents lblAlertTitle As Label

    Friend FormExitType As FormExitOptions
    Friend DoNotShow As Boolean
    Friend FileToOpen As String
    Friend FastTrackOptions As FastTrackFlags

    Private mvarSaveUnitFamily As CUnitFamily()
    ''' <summary>
    ''' The upper bound of 44 - 1 gives 44 strings, at indices 0 through 43.
    ''' </summary>
    Private mvarSavePreferredUnits(44 - 1) As String
    Private SaveUnitSystem As Integer
    Private SaveSIDefault As Boolean
    Private SaveUnitFilter As UNITS.unitcommonlevelEnum
    Private SaveUnitIndustries As New List(Of Integer)
    Private PreviousUnitSystemOption As Integer = -1
    Private LoadFlag As Boolean = False
    Private collapsing As Boolean


    Private CurrentToolTip As SuperToolTip

    ''' <summary>
    ''' InitializeComponent must run here so that every control field is created before any other
    ''' code touches it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing when the designer added no components. The disposing test
            ' limits this to explicit Dispose calls, not finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
