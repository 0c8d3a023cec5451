Option Explicit On

Imports System
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic.Constants
Imports System.Math
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.Utils.Drawing

Imports DevExpress.Data


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ToolTip1 is Public and has no WithEvents, so a Handles clause cannot bind to its events;
    ''' handlers would need AddHandler. Any code, not just code in this assembly, can reach it.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CHK_ATKFImproved As System.Windows.Forms.CheckBox
    Friend WithEvents BTN_SameAsParent As RENVEVIAButtonSplit


    Private lvwColumnSorter As ListViewColumnSorter
    Private SaveSystemData As COMPDATA.SystemProperties

    ''' <summary>
    ''' All Boolean state flags in this class start as False when the form is created. They are not
    ''' reset on their own if the same instance is shown again.
    ''' </summary>
    Private CloseFormFlag As Boolean
    Private dp As Boolean 'set once the form is disposed

    ''' <summary>
    ''' Both object references start as Nothing and stay that way until the form is given a fluid or
    ''' pipe to work on.
    ''' </summary>
    Private CurrentFluidObj As CFluid
    Private LocalPipeObj As CPipe

    ''' <summary>
    ''' This Integer starts at 0 for each new instance of the form.
    ''' </summary>
    Private FluidFlag As Integer
    ''' <summary>
    ''' This flag starts as False and, like the other state flags, is not reset if the same form
    ''' instance is shown again.
    ''' </summary>
    Private Loaded As Boolean

    ''' <summary>
    ''' This flag starts as False and is not reset if the same form instance is shown again.
    ''' </summary>
    Private LoadFlag As Boolean
    Private DoNotChangeSelection As Boolean
    ''' <summary>
    ''' Arrays declared without bounds stay Nothing until they are ReDim'd. Code reading these must
    ''' not take a length or index them before that.
    ''' </summary>
    Private TempCPFluidname() As String
    Private TempCPFluidnameAlias() As String
    ''' <summary>
    ''' This is zero until set. Keep it in step with the sizes of the two alias arrays above, since
    ''' nothing in the declarations ties them together.
    ''' </summary>
    Private NumFluidAlias As Integer

    Private DemoTorneviaFluids() As String
    Private LastDatabaseChoice As Integer
    Private TorneviaInitializedFlag As Boolean

    Private mvarFormUsageType As Integer

    Private FormDisplayMode As formmodeEnum

    Private Enum formmodeEnum As Integer
        formmodeNormal = 0
        formmodeSimpleSlurry = 1
        formmodeAdvancedSlurry = 2
    End Enum
    ''' <summary>
    ''' Values start at 1, so an unset mvarFormUsageType (0) matches no usage and
    ''' TransferATKFInfo then writes nothing.
    ''' </summary>
    Private Enum formusageEnum As Integer
        formusageSystemProperties = 1
        formusagePipeProperties = 2
        formusageGroupProperties = 3
    End Enum

    ''' <summary>
    ''' Single precision here matches the other stored limits. A range check against a Double
    ''' temperature converts the limit first, which can shift the last digit.
    ''' </summary>
    Private TempMaxTemperature As Single
    Private TempMinTemperature As Single

    ''' <summary>
    ''' The default of 0 is itself a valid index value, so it cannot mark the case where no index
    ''' has been set.
    ''' </summary>
    Private PipeFluidObjectIndex As Integer

    ''' <summary>
    ''' This is Friend so code elsewhere in the assembly can read it after the dialog closes. It
    ''' starts as False, so it must be set on every path that dismisses the form without accepting.
    ''' </summary>
    Friend Cancelled As Boolean

    ''' <summary>
    ''' This starts as False and stays False unless code sets it, so it reflects only changes made
    ''' since this instance was created.
    ''' </summary>
    Private HeatTransferPropertiesChanged As Boolean
    '============================================================
    Private TempD50D85Units As String        'set to the units of the D50/D85 when the slurry modeler was opened or last calculated (prior to changing D50 or D85)
    ''' <summary>
    ''' This is an Integer flag that starts at 0, so code testing it should compare against the same
    ''' value that sets it rather than treat any nonzero value as true.
    ''' </summary>
    Friend LocalSlurryMRawDataUsed As Integer    'set to one, if the user uses a rawdata set for M
    ''' <summary>
    ''' This reference is Nothing until assigned. Check it before use if the form can close or be
    ''' cancelled without it being filled.
    ''' </summary>
    Private mvarLocalSlurryMRawData As CRawDataSet    'this is local until the OK button is pressed and the data can then be saved to the data structures
    ''' <summary>
    ''' This reference is also Nothing until assigned, and needs the same check as the slurry M raw
    ''' data.
    ''' </summary>
    Private mvarLocalRheologicalData As CRawDataSet    'this is local until the OK button is pressed and the data can then be saved to the data structures
    ''' <summary>
    ''' Single keeps about seven significant digits. For example, a fitted constant of 0.123456789
    ''' is held as roughly 0.1234568, so exact comparison against a value recomputed in Double can
    ''' fail.
    ''' </summary>
    Friend LocalNSLConstant0 As Single    'these three hold the NSL curve fit values until the OK button is pressed on the properties form
    Friend LocalNSLConstant1 As Single    'these three hold the NSL curve fit values until the OK button is pressed on the properties form
    Friend LocalNSLSlope As Single    'these three hold the NSL curve fit values until the OK button is pressed on the properties form
    ''' <summary>
    ''' Until assigned, this holds the enum member whose underlying value is 0, whether or not that
    ''' member is a meaningful curve type.
    ''' </summary>
    Friend LocalNSLCurveType As GlobalMod.viscModelConsts    'holds the NSL curve type

    ''' <summary>
    ''' A class-level Dim is Private in Visual Basic, the same as the Private declarations around
    ''' it.
    ''' </summary>
    Dim HelpContextID As Integer 'context ID integer for the help file
    ''' <summary>
    ''' This reference is Nothing until assigned, so reading the ambient pressure table requires a
    ''' null check first.
    ''' </summary>
    Private mvarLocalPAmbientTable As CRawDataSet

End Class
