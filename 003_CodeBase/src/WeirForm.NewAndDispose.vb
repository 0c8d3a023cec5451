' Declares the weir junction edit form's controls, its constructor and its disposal. Construction
' runs the designer setup, then hands the form to CommonControls.InitListControls, and a
' model-saved flag is captured from GlobalMod when the instance is created.
Option Strict Off
Option Explicit On

Imports ACESCurrentPump
Imports System.Xml.Serialization
Imports ACESExport
Imports ACESWeirJunction

Partial Class WeirForm
    Inherits System.Windows.Forms.Form
    Implements JUNCTION.iCommonJunctionForm
    Implements JUNCTION.iCommonJunctionTransientform
    Implements JUNCTION.iOverrideCustomJctEditForm

    Public WithEvents CMB_SameAs As AFTComboBox
    Public WithEvents BTN_Jump As System.Windows.Forms.Button
    Public WithEvents CMB_Name As AFTComboBox
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents TXT_JctNumber As System.Windows.Forms.TextBox
    Public WithEvents CMB_CustomList As AFTComboBox
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Public WithEvents LBL_JctNumber As System.Windows.Forms.Label
    Public WithEvents LBL_SameAs As System.Windows.Forms.Label
    Public WithEvents LBL_Name As System.Windows.Forms.Label
    Public WithEvents LBL_CustomList As System.Windows.Forms.Label


    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            Static fTerminateCalled As Boolean
            If Not fTerminateCalled Then
                fTerminateCalled = True
            End If
            ' components stays Nothing when the designer added no container-owned parts, so it is
            ' checked before disposing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether or not Disposing is True, so the base form always gets its own cleanup.
        MyBase.Dispose(Disposing)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Called after InitializeComponent so the controls it receives already exist.
        CommonControls.InitListControls(Me)
    End Sub

    'Required by the Windows Form Designer

    Private GridWidth(4) As Single
    ''' <summary>
    ''' Bound 4 gives five elements, indices 0 through 4, in both arrays.
    ''' </summary>
    Private GridLeft(4) As Single
#Region "Data fields that are common to all nodal elements and are saved between element types during The life of the model"
#End Region
    ''' <summary>
    ''' The initializer reads GlobalMod.ModelSavedFlag once, when the form is constructed.
    ''' </summary>
    Public ModelSavedStateAfterClose As GlobalMod.ModelSaveFlagEnum = GlobalMod.ModelSavedFlag

End Class
