' Handles closing, change detection and layout for a fluid properties dialog. When the form
' closes, its controls go through a shared disposal helper, and any error from it is ignored.
' HasFluidChanged compares the fluid being edited, CurrentFluidObj, with a saved project fluid by
' name, then type, then mixture makeup, then solid data. AdjustBayerControls moves, shows and
' hides the property rows by fluid type and by whether the slurry mode is settling, so the layout
' it leaves reflects both at the time of the call.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.Spreadsheet
Imports Northwoods.Go
Imports Northwoods.Go.Layout
Imports DevExpress.Utils


Imports System.ComponentModel
Imports DevExpress.LookAndFeel

Partial Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

#Region "Properties"

    Public WithEvents LBL_SolidBulkModulus As Label
    Public WithEvents CMB_SlurryBulkModulusUnits As AFTComboBox
    Public WithEvents TXT_PureFluidBulkModulus As TextBox
    Public WithEvents TXT_SlurryBulkModulus As TextBox
    Public WithEvents LBL_SlurryBulkModulus As Label
    Public WithEvents TXT_SlurryBulkModulusAdv As TextBox

    Public WithEvents BTN_SetAsDefault As Button
    Public WithEvents BTN_UserDefault As Button
    Public WithEvents OPT_Database_RefProp As RadioButton
    ''' <summary>
    ''' The slurry specific heat and thermal conductivity boxes are made visible by
    ''' AdjustBayerControls only for Bayer liquor in settling mode, and hidden by it for every other
    ''' fluid type.
    ''' </summary>
    Public WithEvents TXT_SlurryThermCondAdv As TextBox
    Public WithEvents TXT_SlurrySpecificHeatAdv As TextBox

#End Region

    ''' <summary>
    ''' Any exception from disposal is caught and dropped, so a disposal error does not stop the
    ''' form from closing.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            CommonControls.DisposeControls(Me)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the edited fluid differs from the saved fluid at OldFluidIndex; the checks
    ''' run in order and the first one that matches decides, so the mixture and solid comparisons
    ''' run only when name and type agree.
    ''' </summary>
    Private Function HasFluidChanged(ByVal OldFluidIndex As Integer) As Boolean
        'sets a flag if the fluid in the dialogbox has changed from the current settings

        If EXE_Mode Then On Error Resume Next

        ' In EXE_Mode a failing statement, such as a bad index, is skipped, so the result can stay
        ' False when a comparison itself fails.
        HasFluidChanged = False

        With CurrentFluidObj

            If .FluidName <> SaveSystemData.ProjectFluid(OldFluidIndex).FluidName Then  'fluid name changed
                HasFluidChanged = True
            ElseIf .FluidType <> SaveSystemData.ProjectFluid(OldFluidIndex).FluidType Then 'another type of fluid
                HasFluidChanged = True
            ElseIf ((.FluidType = fcFluidType.ftMixture) And _
                        FLUID.IsMixtureDifferent(SaveSystemData.ProjectFluid(OldFluidIndex), CurrentFluidObj)) Then
                ' The mixture test uses And rather than AndAlso, so IsMixtureDifferent is
                ' evaluated even when the type is not a mixture.
                HasFluidChanged = True
            ElseIf ((.FluidType = fcFluidType.ftSlurry) AndAlso (.CPNumFluidsInMixture > 0) AndAlso _
                    (FLUID.IsMixtureDifferent(SaveSystemData.ProjectFluid(OldFluidIndex), CurrentFluidObj))) Then
                ' A slurry's carrier mixture is compared only when it has at least one component;
                ' a slurry with zero components goes on to the solid check.
                HasFluidChanged = True
            ElseIf FLUID.HasSolidInfoChanged(SaveSystemData.ProjectFluid(OldFluidIndex), CurrentFluidObj) Then
                ' Solid data is compared for any fluid type that got past the earlier checks, not
                ' only for slurries.
                HasFluidChanged = True
            End If

        End With
    End Function

    ''' <summary>
    ''' Gives other code in the assembly read access to the form's rheological raw data set; there
    ''' is no setter.
    ''' </summary>
    Friend ReadOnly Property LocalRheologicalData As CRawDataSet
        Get
            Return mvarLocalRheologicalData
        End Get
    End Property

    ''' <summary>
    ''' Index is compared with fcFluidType values, so it carries a fluid type, not a list position;
    ''' it is passed ByRef but never changed here.
    ''' </summary>
    Private Sub AdjustBayerControls(ByRef Index As Integer)
        Dim PriceVal As Integer
        Dim RowOffset As Integer

        If EXE_Mode Then On Error Resume Next

        Select Case Index

            Case fcFluidType.ftBayerLiquor

                'slurry

                If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then

                    ' A nonzero RowOffset marks settling-slurry mode and pushes the property
                    ' rows down to make room for the column headers.
                    RowOffset = 10
                    ' Both column headers share one top so the pure fluid and slurry columns line
                    ' up; in the Bayer layout they sit at 80, against 101 for other settling
                    ' fluids.
                    Me.LBL_PureFluidHeaderAdv.Top = 80
                    Me.LBL_SlurryHeaderAdv.Top = Me.LBL_PureFluidHeaderAdv.Top
                Else
                    RowOffset = 0
                End If

                Me.TVW_ProjectFluids.Height = PriceVal + 22

                Me.BTN_Remove.Top = 209
                Me.BTN_AddToDatabase.Top = 239
                Me.FRM_BayerLiquor.Top = 272
                Me.FRM_BayerLiquor.Visible = True
                ' Under Option Strict Off the 0 is converted to False; the pressure row is hidden
                ' because the Bayer layout puts temperature on the top row at 21.
                Me.LBL_Pressure.Visible = 0
                Me.TXT_Pressure.Visible = False
                Me.CMB_PressureUnits.Visible = 0
                Me.LBL_Temperature.Top = 21
                Me.TXT_Temperature.Top = 21
                Me.CMB_TemperatureUnits.Top = 21
                Me.BTN_Calculate.Top = 53
                ' Each label sits 5 pixels below its text box and combo so the text lines up, and
                ' rows are 24 apart; in settling mode RowOffset 10 puts the density label at 99
                ' and its box at 94.
                Me.LBL_Density.Top = 89 + RowOffset
                Me.TXT_Density.Top = 84 + RowOffset
                Me.CMB_DensityUnits.Top = 84 + RowOffset
                Me.LBL_Viscosity.Top = 113 + RowOffset
                Me.TXT_Viscosity.Top = 108 + RowOffset
                Me.CMB_ViscosityUnits.Top = 108 + RowOffset

                ' An Integer is used as a condition here, so this is True only when RowOffset is
                ' nonzero, which means settling mode.
                If RowOffset Then
                    Me.CHK_ViscosityOverrideAdv.Visible = True
                    Me.CHK_ViscosityOverrideAdv.Checked = False
                    ' The override check box goes 4 pixels under the viscosity box, and RowOffset
                    ' then grows by its height plus 4 so every later row moves down; with a
                    ' 20-pixel box at 118 and a 17-pixel check box, it sits at 142 and RowOffset
                    ' becomes 31, putting the vapor pressure label at 168.
                    Me.CHK_ViscosityOverrideAdv.Top = Me.TXT_Viscosity.Top + Me.TXT_Viscosity.Height + 4
                    RowOffset = RowOffset + CHK_ViscosityOverrideAdv.Height + 4
                End If

                Me.LBL_VaporPressure.Top = 137 + RowOffset
                Me.TXT_VaporPressure.Top = 132 + RowOffset
                Me.CMB_VaporPressureUnits.Top = 132 + RowOffset
                Me.LBL_SpecificHeat.Visible = True
                Me.LBL_SpecificHeat.Top = 161 + RowOffset
                Me.TXT_SpecificHeat.Visible = True
                Me.TXT_SpecificHeat.Top = 156 + RowOffset
                Me.CMB_SpecificHeatUnits.Visible = True
                Me.CMB_SpecificHeatUnits.Top = 156 + RowOffset
                Me.LBL_ThermalConductivity.Visible = True
                Me.LBL_ThermalConductivity.Top = 185 + RowOffset
                Me.TXT_ThermalConductivity.Visible = True
                Me.TXT_ThermalConductivity.Top = 180 + RowOffset
                Me.CMB_ThermalConductivityUnits.Visible = True
                Me.CMB_ThermalConductivityUnits.Top = 180 + RowOffset

                ' In non-settling Bayer mode this block is skipped, so the slurry column boxes and
                ' property variation options keep whatever position and visibility they already
                ' had.
                If RowOffset Then
                    Me.TXT_SlurryDensityAdv.Top = Me.TXT_Density.Top
                    Me.TXT_SlurryViscosityAdv.Top = Me.TXT_Viscosity.Top
                    Me.TXT_SlurryVaporPressureAdv.Top = Me.TXT_VaporPressure.Top
                    Me.TXT_SlurrySpecificHeatAdv.Top = Me.TXT_SpecificHeat.Top
                    Me.TXT_SlurrySpecificHeatAdv.Visible = True

                    Me.TXT_SlurryThermCondAdv.Top = Me.TXT_ThermalConductivity.Top
                    Me.TXT_SlurryThermCondAdv.Visible = True

                    Me.OPT_PropertyVariation_Constant.Top = 209 + RowOffset
                    Me.OPT_PropertyVariation_Variable.Top = 229 + RowOffset
                    Me.OPT_PropertyVariation_HT.Top = 249 + RowOffset
                    Me.OPT_PropertyVariation_HT.Visible = True
                    Me.OPT_PropertyVariation_HTMultFluid.Top = 269 + RowOffset
                    Me.OPT_PropertyVariation_HTMultFluid.Visible = True
                    Me.CHK_ConstantDensity.Top = 289 + RowOffset
                    Me.CHK_ConstantDensity.Visible = True
                    ' The frame is sized to end 10 pixels below the constant-density check box,
                    ' the lowest control placed in it.
                    Me.FRM_Constant.Height = Me.CHK_ConstantDensity.Top + Me.CHK_ConstantDensity.Height + 10
                End If

            ' Every fluid type other than Bayer liquor takes this layout.
            Case Else

                'non-bayer liquor

                Me.LVW_AvailableFluids.Height = 114

                Me.BTN_Add.Top = 198
                Me.LBL_ProjectFluids.Top = 229
                Me.TVW_ProjectFluids.Top = 243
                Me.TVW_ProjectFluids.Height = 75
                Me.BTN_Remove.Top = 242
                Me.BTN_AddToDatabase.Top = 298
                Me.FRM_BayerLiquor.Visible = False
                Me.LBL_Pressure.Visible = True
                Me.TXT_Pressure.Visible = True
                Me.CMB_PressureUnits.Visible = True

                ' The temperature row follows the pressure label by 24 pixels, with its box and
                ' combo 4 pixels higher than the label; the range label and Calculate button then
                ' stack 17 pixels apart below it.
                Me.LBL_Temperature.Top = Me.LBL_Pressure.Top + 24
                Me.TXT_Temperature.Top = Me.LBL_Temperature.Top - 4
                Me.CMB_TemperatureUnits.Top = Me.LBL_Temperature.Top - 4
                Me.LBL_TempRange.Top = Me.LBL_Temperature.Top + 17
                Me.BTN_Calculate.Width = 156
                Me.BTN_Calculate.Left = 109
                Me.BTN_Calculate.Top = Me.LBL_TempRange.Top + 17

                If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then

                    'settling slurry

                    Me.LBL_PureFluidHeaderAdv.Top = 101
                    Me.LBL_SlurryHeaderAdv.Top = Me.LBL_PureFluidHeaderAdv.Top

                    Me.LBL_Density.Top = 120
                    Me.TXT_Density.Top = 115
                    Me.CMB_DensityUnits.Top = 115
                    Me.LBL_Viscosity.Top = 144
                    Me.TXT_Viscosity.Top = 137
                    Me.CMB_ViscosityUnits.Top = 137
                    Me.LBL_VaporPressure.Top = 172
                    Me.TXT_VaporPressure.Top = 176
                    Me.CMB_VaporPressureUnits.Top = 176
                    Me.TXT_SlurryDensityAdv.Top = Me.TXT_Density.Top
                    Me.TXT_SlurryViscosityAdv.Top = Me.TXT_Viscosity.Top
                    Me.TXT_SlurryVaporPressureAdv.Top = Me.TXT_VaporPressure.Top

                    ' Here the override check box sits 22 pixels below the slurry viscosity box
                    ' without moving later rows, unlike the Bayer layout.
                    Me.CHK_ViscosityOverrideAdv.Top = Me.TXT_SlurryViscosityAdv.Top + 22

                    Me.OPT_PropertyVariation_Constant.Top = 209
                    Me.OPT_PropertyVariation_Variable.Top = 229
                    Me.OPT_PropertyVariation_HT.Visible = False
                    Me.OPT_PropertyVariation_HTMultFluid.Visible = False
                    Me.CHK_ConstantDensity.Visible = False
                    ' With the two HT options and constant density hidden, the frame shrinks to
                    ' end 10 pixels below the Variable option.
                    Me.FRM_Constant.Height = Me.OPT_PropertyVariation_Variable.Top + Me.OPT_PropertyVariation_Variable.Height + 10

                Else

                    Me.LBL_TempRange.Top = Me.LBL_Temperature.Top + 17
                    Me.LBL_TempRange.Top = 68
                    ' For non-settling fluids these fixed values replace the Calculate size and
                    ' position set just above.
                    Me.BTN_Calculate.Width = 136
                    Me.BTN_Calculate.Left = 69
                    Me.BTN_Calculate.Top = 85
                    Me.LBL_Density.Top = 129
                    Me.TXT_Density.Top = 124
                    Me.CMB_DensityUnits.Top = 124
                    Me.LBL_Viscosity.Top = 153
                    Me.TXT_Viscosity.Top = 148
                    Me.CMB_ViscosityUnits.Top = 148
                    Me.LBL_VaporPressure.Top = 177
                    Me.TXT_VaporPressure.Top = 172
                    Me.CMB_VaporPressureUnits.Top = 172
                End If

                ' Specific heat and thermal conductivity rows are hidden for every non-Bayer
                ' fluid, whatever the slurry mode.
                Me.LBL_SpecificHeat.Visible = False
                Me.TXT_SpecificHeat.Visible = False
                Me.TXT_SlurrySpecificHeatAdv.Visible = False
                Me.CMB_SpecificHeatUnits.Visible = False
                Me.LBL_ThermalConductivity.Visible = False
                Me.TXT_ThermalConductivity.Visible = False
                Me.TXT_SlurryThermCondAdv.Visible = False
                Me.CMB_ThermalConductivityUnits.Visible = False

        End Select
    End Sub

End Class
