' Saves the form's laminar and non-Newtonian correction settings as user defaults in an INI file,
' loads them back into the form, and works out a fluid type from the form's database options. Each
' default button first copies five SystemData correction fields, then runs the transfer-and-write
' or read-and-load step, then puts the copies back. So SystemData is left as it was, and only the
' INI file or the form controls change. TransferATKFInfo moves control states into SystemData
' before the write, and LoadATKFInfo moves SystemData into the controls after the read, so each
' must keep its place in that sequence.
Option Strict Off
Option Explicit On

Imports DevExpress.Utils
Imports System.Web
Imports System.Web.HttpUtility
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

Imports DotNetSpreadsheetLib = DevExpress.Spreadsheet
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.ExtEnum
Imports DevExpress.XtraCharts

Imports AFT.Fathom.Atk3
#If DEBUG Then
Imports MatrixWrapper
#End If

Partial Friend Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form


#Region "UserDefault_Bar_Click"

    ''' <summary>
    ''' Asks for confirmation with No (Button2) as the default, so pressing Enter cancels. Nothing
    ''' is written unless the answer is Yes, and any exception is reported through ShowMessage
    ''' instead of escaping the handler.
    ''' </summary>
    Private Sub BTN_SetAsDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SetAsDefault.Click
        Dim dlgResult As DialogResult

        Try
            Dim strMessage As String = "Setting current window system data for laminar and non-newtonian correction preferences as the default will erase all previous user default settings. Are you sure you want to change the user defaults?"
            dlgResult = ShowMessage(strMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button2, Nothing)
            If dlgResult = System.Windows.Forms.DialogResult.Yes Then
                Cursor.Current = Cursors.WaitCursor

                'save existing information so that we can restore it after writing out user defaults
                Dim KCorrectForNonnewtonian As Integer = SystemData.KCorrectForNonnewtonian
                Dim KCorrectForNonnewtonianMethod As Integer = SystemData.KCorrectForNonnewtonianMethod
                Dim KCorrectForNonnewtonianJctsUsed As Integer = SystemData.KCorrectForNonnewtonianJctsUsed
                Dim UseATKFInTurbulent As Boolean = SystemData.UseATKFInTurbulent
                Dim ATKFMethod As Integer = SystemData.ATKFMethod

                'write using current information
                TransferATKFInfo()
                ' TransferATKFInfo must come first so the write sees the current control states.
                ' It changes SystemData only when the form is used for system properties, so in
                ' any other usage the INI file receives whatever SystemData already held.
                Write_INI_SystemDataPreferences()

                'restore information that is not setup using the current rules
                SystemData.KCorrectForNonnewtonian = KCorrectForNonnewtonian
                SystemData.KCorrectForNonnewtonianMethod = KCorrectForNonnewtonianMethod
                SystemData.KCorrectForNonnewtonianJctsUsed = KCorrectForNonnewtonianJctsUsed
                SystemData.UseATKFInTurbulent = UseATKFInTurbulent
                SystemData.ATKFMethod = ATKFMethod
                Cursor.Current = Cursors.Default
                With BTN_OK
                    If (.Visible And .Enabled) Then .Focus()
                End With
            End If
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Loads the stored defaults into the form controls without asking for confirmation.
    ''' CheckINIFile sets lngResponse by reference, and -1 stops the handler before the cursor or
    ''' SystemData is touched.
    ''' </summary>
    Private Sub BTN_UserDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UserDefault.Click

        ' In EXE_Mode, On Error Resume Next skips any failing statement, so a failed read still
        ' falls through to the restore steps and the cursor reset.
        If EXE_Mode Then On Error Resume Next
        Dim lngResponse As Integer
        CheckINIFile(lngResponse)
        If lngResponse = -1 Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        'save existing information so that we can restore it after reading in default preferences
        Dim KCorrectForNonnewtonian As Integer = SystemData.KCorrectForNonnewtonian
        Dim KCorrectForNonnewtonianMethod As Integer = SystemData.KCorrectForNonnewtonianMethod
        Dim KCorrectForNonnewtonianJctsUsed As Integer = SystemData.KCorrectForNonnewtonianJctsUsed
        Dim UseATKFInTurbulent As Boolean = SystemData.UseATKFInTurbulent
        Dim ATKFMethod As Integer = SystemData.ATKFMethod

        'read preferences from the ini file and register them with the code so they appear when the form is loaded
        Read_INI_SystemDataPreferences(SystemData)
        ' LoadATKFInfo runs before the restore, so the values read from the file remain only in
        ' the controls, while the five SystemData fields get their earlier values back.
        LoadATKFInfo()

        'restore prior existing information 
        SystemData.KCorrectForNonnewtonian = KCorrectForNonnewtonian
        SystemData.KCorrectForNonnewtonianMethod = KCorrectForNonnewtonianMethod
        SystemData.KCorrectForNonnewtonianJctsUsed = KCorrectForNonnewtonianJctsUsed
        SystemData.UseATKFInTurbulent = UseATKFInTurbulent
        SystemData.ATKFMethod = ATKFMethod

        Cursor.Current = Cursors.Default
        With BTN_OK
            If (.Visible And .Enabled) Then .Focus()
        End With

    End Sub

#End Region

#Region "ATKFMods"
    ''' <summary>
    ''' Copies SystemData's correction settings into the controls. A method other than pipe friction
    ''' or ATKF selects the None option, so an unknown value still leaves one option checked.
    ''' Positions 1 to 4 of KCorrectForNonnewtonian, as passed to GetBit, feed the four loss check
    ''' boxes. Any ATKFMethod other than atkfOriginal checks the improved box.
    ''' </summary>
    Private Sub LoadATKFInfo()
        If (SystemData.KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectPipeFriction) Then
            OPT_Fittings_FrictionRatio.Checked = True
        ElseIf (SystemData.KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectATKF) Then
            OPT_Fittings_EqLen.Checked = True
        Else
            OPT_Fittings_None.Checked = True
        End If

        CHK_NonNewtonianCorrectionToLosses_PipeLosses.CheckState = GetBit(1, SystemData.KCorrectForNonnewtonian)
        CHK_NonNewtonianCorrectionToLosses_JctK.CheckState = GetBit(2, SystemData.KCorrectForNonnewtonian)
        CHK_NonNewtonianCorrectionToLosses_JctSpecial.CheckState = GetBit(3, SystemData.KCorrectForNonnewtonian)
        CHK_NonNewtonianCorrectionToLosses_JctPolynomial.CheckState = GetBit(4, SystemData.KCorrectForNonnewtonian)
        SelectNonNewtonianJcts(SystemData.KCorrectForNonnewtonianJctsUsed)
        If SystemData.UseATKFInTurbulent Then
            CHK_ATKFInTurbulent.Checked = True
        Else
            CHK_ATKFInTurbulent.Checked = False
        End If

        If SystemData.ATKFMethod = ATKFMethodEnum.atkfOriginal Then
            CHK_ATKFImproved.Checked = False
        Else
            CHK_ATKFImproved.Checked = True
        End If
    End Sub
    Private Sub TransferATKFInfo()

        ' For any other form usage this method changes nothing, leaving SystemData as it was.
        If mvarFormUsageType = SystemPropertiesForm_Fathom.formusageEnum.formusageSystemProperties Then 'only tranfer for system properties

            ' Resetting to 0 before the four PutBit calls keeps bits from an earlier value from
            ' carrying over into the new setting.
            SystemData.KCorrectForNonnewtonian = 0
            If OPT_Fittings_FrictionRatio.Checked Then
                SystemData.KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectPipeFriction
            ElseIf OPT_Fittings_EqLen.Checked Then
                SystemData.KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectATKF
            Else
                SystemData.KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectNone
            End If

            ' A ComplexityLevel of 100 or more forces None whatever option is checked. For
            ' example, with the equivalent-length option checked and level 100, kcorrectNone is
            ' stored, and the ATKF-in-turbulent flag below then stays False.
            If ComplexityLevel >= 100 Then
                SystemData.KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectNone
            End If

            ' Each CheckState (Unchecked 0, Checked 1, Indeterminate 2) passes through CInt, CStr
            ' and CInteger, and PutBit stores it at the same positions 1 to 4 that LoadATKFInfo
            ' reads back with GetBit.
            PutBit(CInteger(CStr(CInt(CHK_NonNewtonianCorrectionToLosses_PipeLosses.CheckState)), False), 1, SystemData.KCorrectForNonnewtonian)
            PutBit(CInteger(CStr(CInt(CHK_NonNewtonianCorrectionToLosses_JctK.CheckState)), False), 2, SystemData.KCorrectForNonnewtonian)
            PutBit(CInteger(CStr(CInt(CHK_NonNewtonianCorrectionToLosses_JctSpecial.CheckState)), False), 3, SystemData.KCorrectForNonnewtonian)
            PutBit(CInteger(CStr(CInt(CHK_NonNewtonianCorrectionToLosses_JctPolynomial.CheckState)), False), 4, SystemData.KCorrectForNonnewtonian)
            SystemData.KCorrectForNonnewtonianJctsUsed = ReturnSelectedNonNewtonianJcts()

            ' The flag becomes True only when the final method is ATKF and the box is checked. A
            ' checked box is dropped when the method ends up as pipe friction or None, including
            ' when ComplexityLevel forced None.
            SystemData.UseATKFInTurbulent = False
            If SystemData.KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectATKF Then
                If CHK_ATKFInTurbulent.Checked Then
                    SystemData.UseATKFInTurbulent = True
                End If
            End If
            ' Only the improved and original values are ever stored here, whereas LoadATKFInfo
            ' treats any value other than original as improved.
            If CHK_ATKFImproved.Checked Then
                SystemData.ATKFMethod = ATKFMethodEnum.atkfImproved
            Else
                SystemData.ATKFMethod = ATKFMethodEnum.atkfOriginal
            End If
        End If
    End Sub
#End Region

#Region "Load and Unload"
    ''' <summary>
    ''' The option buttons are tested in a fixed order and the first checked one decides the result.
    ''' If none is checked, the result is fluidNone. Only the Tornevia and RefProp options also look
    ''' at the project fluids tree.
    ''' </summary>
    Private Function GetFluidTypeFromForm() As Integer

        If OPT_Database_AFTStandard.Checked Then
            GetFluidTypeFromForm = WorkingFluidType.fluidAFTStandard
        ElseIf OPT_Database_Tornevia.Checked Then
            ' A single root node with children means a mixture, which gives fluidTorneviaOrASP.
            ' An empty root, or more or fewer than one root, gives plain Tornevia.
            If TVW_ProjectFluids.Nodes.Count = 1 Then
                If TVW_ProjectFluids.Nodes(0).Nodes.Count > 0 Then
                    GetFluidTypeFromForm = WorkingFluidType.fluidTorneviaOrASP
                Else
                    GetFluidTypeFromForm = WorkingFluidType.fluidTornevia
                End If
            Else
                GetFluidTypeFromForm = WorkingFluidType.fluidTornevia
            End If
        ElseIf OPT_Database_ASMESteam.Checked Then
            GetFluidTypeFromForm = WorkingFluidType.fluidAFTSteam
        ElseIf OPT_Database_RefProp.Checked Then
            ' Same tree rule as Tornevia: a single root with children gives fluidMixture,
            ' otherwise fluidPure.
            If TVW_ProjectFluids.Nodes.Count = 1 Then
                If TVW_ProjectFluids.Nodes(0).Nodes.Count > 0 Then
                    GetFluidTypeFromForm = WorkingFluidType.fluidMixture
                Else
                    GetFluidTypeFromForm = WorkingFluidType.fluidPure
                End If
            Else
                GetFluidTypeFromForm = WorkingFluidType.fluidPure
            End If


        ElseIf OPT_Database_BayerLiquor.Checked Then
            GetFluidTypeFromForm = WorkingFluidType.fluidAFTBayerLiquor
        Else
            GetFluidTypeFromForm = WorkingFluidType.fluidNone
        End If

    End Function

#End Region

#Region "FluidsList"

    Private Sub LVW_AvailableFluids_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVW_AvailableFluids.SelectedIndexChanged
    End Sub

#End Region

End Class
