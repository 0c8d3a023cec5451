' Option Compare Text makes the plain string comparisons here case-insensitive, such as the
' alias-name match in SetAliasName. The rest of the file handles the system-properties dialog's
' commit, cancel and fluid-edit actions. Cancel restores SystemData from SaveSystemData. OK checks
' the input for the chosen fluid type, may run the property calculation, then clears output
' windows, transfers system data, updates menus and marks the model unsaved. SaveTorneviaFluid and
' SaveRefPropFluid rebuild SystemData.ProjectFluid from the top-level nodes of TVW_ProjectFluids
' and rebind CurrentFluidObj, and CalculateRefPropPropsForForm needs that rebuild before it
' queries RefProp. In EXE_Mode many of these routines turn on On Error Resume Next, so a failing
' step is skipped and the routine carries on.
Option Compare Text
#Region "Imports"
Imports DevExpress.XtraEditors.Controls
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

#End Region

Partial Friend Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

#Region "Fathom_Methods_Added_To_Aft_Source_Form"

    ''' <summary>
    ''' Gets density, viscosity and vapor pressure for the form's temperature and pressure through
    ''' RefProp and writes them into the text boxes in the selected units. In advanced slurry mode
    ''' it also applies the solids effect. Both text boxes must hold numeric text, because the
    ''' CSingle conversions run before error resumption is switched on at the On Error line.
    ''' </summary>
    Private Sub CalculateRefPropPropsForForm()

        Dim TempstrValue As String

        Dim DensUnitsStr, PressUnitsStr, TempUnitsStr, LiquidViscUnitsStr, VaporPressureUnitsStr As String
        Dim TemperatureR, PressurePsia As Double

        Dim TempSingle, DensVal, LiquidViscVal, VaporPressureVal, PressVAlue As Single
        Dim PhaseOption As Integer

        TempstrValue = TXT_Temperature.Text
        TempSingle = CSingle(TempstrValue)

        TempstrValue = TXT_Pressure.Text
        PressVAlue = CSingle(TempstrValue)

        ' The unit names used for the conversions come from AFTListSelectedNameText, while the
        ' slurry outputs and the vapor-pressure conversion further down use the combo's Text.
        TempUnitsStr = CMB_TemperatureUnits.AFTListSelectedNameText
        PressUnitsStr = CMB_PressureUnits.AFTListSelectedNameText
        DensUnitsStr = CMB_DensityUnits.AFTListSelectedNameText
        LiquidViscUnitsStr = CMB_ViscosityUnits.AFTListSelectedNameText
        VaporPressureUnitsStr = CMB_VaporPressureUnits.AFTListSelectedNameText

        ' The REFPROP calls below take pressure first, then temperature.
        TemperatureR = UNITS.ConvertTemperature(TempSingle, TempUnitsStr, "deg. R")
        ' Both REFPROP inputs are put on one basis here, deg. R and psia, whatever units the user
        ' picked.
        PressurePsia = UNITS.ConvertPressure(CDbl(PressVAlue), PressUnitsStr, "psia")


        Cursor.Current = Cursors.WaitCursor
        ' From here on in EXE_Mode a failing call is skipped, and the variable it would have set
        ' keeps its earlier value.
        If EXE_Mode Then On Error Resume Next 'go on

        SolverError = SolverErrorEnum.NO_ERRORS
        ' PhaseOption is passed to both property calls; 0 means no phase was chosen, which also
        ' decides whether vapor pressure is shown below.
        PhaseOption = GetOption(FRM_TorneviaPhase)

        ' This must run before the queries. It rebuilds ProjectFluid from the tree and rebinds
        ' CurrentFluidObj, whose RefPropComposition the calls below read.
        SaveRefPropFluid()

        ' With no project fluids there is nothing to query, so the cursor is restored and the text
        ' boxes are left as they were.
        If SystemData.NumberOfProjectFluids = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' The fraction basis is stored before the composition arrays are configured, so that step
        ' runs with the frame's current choice (1 mass, 2 mole, as SetupMixtureForm labels them).
        SystemData.FractionUnitsType = GetOption(FRM_MixFractionBasis)

        ConfigureProjectFluidCompositionArrays()


        ' The raw result is taken on the lbm/ft3 basis and multiplied by the factor for the chosen
        ' units. For example, 62.4 with a factor of 1 stays 62.4, and a factor of 2 gives 124.8.
        DensVal = CSng(RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Density, PressurePsia, TemperatureR, CurrentFluidObj.RefPropComposition, PhaseOption) * UNITS.Convert_From_lbm_ft3(DensUnitsStr))

        LiquidViscVal = CSng(RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Viscosity, PressurePsia, TemperatureR, CurrentFluidObj.RefPropComposition, PhaseOption) * UNITS.Convert_From_lbm_p_sec_ft(LiquidViscUnitsStr))

        ' Vapor pressure depends only on temperature and composition; the phase option and
        ' pressure are not passed.
        VaporPressureVal = CSng(RefProp.GetVaporPressure_FromT(TemperatureR, CurrentFluidObj.RefPropComposition))
        ' The conversion is given an empty source unit string and targets the combo's displayed
        ' text.
        VaporPressureVal = UNITS.ConvertPressure(VaporPressureVal, "", CMB_VaporPressureUnits.Text)

        TXT_Density.Text = DensVal.ToString
        TXT_Viscosity.Text = LiquidViscVal.ToString

        If PhaseOption = 0 Then ' No phase selected
            TXT_VaporPressure.Text = VaporPressureVal.ToString
        Else
            ' With a phase selected the vapor pressure box is blanked, and the slurry copy below
            ' inherits that blank.
            TXT_VaporPressure.Text = ""
        End If

        ' Normal mode discards any solids data. Advanced slurry mode instead corrects the liquid
        ' values for solids, as below.
        If FormDisplayMode = formmodeEnum.formmodeNormal Then
            ResetSolidsObjInfo()

        ElseIf FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then

            TransferSolidsInfo(CSng(PressurePsia), CSng(TemperatureR))
            ' The display factor is divided out to get back to lbm/ft3 before GetSolidEffect is
            ' applied. For example, DensVal 50 with a factor of 2 passes 25 lbm/ft3, and the
            ' corrected result is then scaled back up by the factor on the next lines.
            DensVal = CSng(CurrentFluidObj.GetSolidEffect(fluidPropertyTypeEnum.fluidPropertyDensity, CSng(DensVal / UNITS.Convert_From_lbm_ft3(DensUnitsStr)), "lbm/ft3", TemperatureR, "deg. R"))
            LiquidViscVal = CSng(CurrentFluidObj.GetSolidEffect(fluidPropertyTypeEnum.fluidPropertyViscosity, CSng(LiquidViscVal / UNITS.Convert_From_lbm_p_sec_ft(LiquidViscUnitsStr)), "lbm/s-ft", TemperatureR, "deg. R"))

            TXT_SlurryDensityAdv.Text = ToSTR(DensVal * UNITS.Convert_From_lbm_ft3(CMB_DensityUnits.Text))
            TXT_SlurryViscosityAdv.Text = ToSTR(LiquidViscVal * UNITS.Convert_From_lbm_p_sec_ft(CMB_ViscosityUnits.Text))
            TXT_SlurryVaporPressureAdv.Text = TXT_VaporPressure.Text

        End If
        Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region "Fathom_Unique_Methods_Added_To_The_Form"

    ''' <summary>
    ''' Cancel undoes edits only for the initial-load, add-pipe and change-fluid usage types, by
    ''' copying SaveSystemData back into SystemData. Any other usage type leaves SystemData as
    ''' edited. The dialog always closes with Cancel and Cancelled set.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        Select Case mvarFormUsageType
            Case FormUsageTypeEnum.forminitialLoad 'initial loading of a file
                SystemData.CopyMeFrom(SaveSystemData)
                SetFluidSolidInfoOnReadin() 'on initial file input so we have to set up some data so that solids data is available when it is needed

                ' The ambient pressure table arrays are rebuilt only when table-based variation is
                ' active in the restored data.
                If SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.UseTable Then
                    SystemData.AmbientPressureTable.SetupArraysInSolverUnits()
                End If

            Case FormUsageTypeEnum.formaddPipeLoad, FormUsageTypeEnum.formChangeFluidLoad
                SystemData.CopyMeFrom(SaveSystemData)

        End Select


        Cancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Opens the fluid database editor modally and then checks that the custom fluid in use still
    ''' exists. If it does, the fluid is reselected with its old temperature; if not, it is cleared.
    ''' </summary>
    Private Sub BTN_EditFluids_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditFluids.Click

        If EXE_Mode Then On Error Resume Next 'continue to next line in code automatically

        Dim FluidName, SavedFluidDensityUnits, SavedFluidLiquidViscUnits, SavedFluidVaporPressureUnits As String
        Dim SavedFluidTempUnits As String
        Dim SavedFluidTemp As Single

        Dim fluidedit As FluidEditListForm
        Dim Selectedfluid As ListViewItem
        Dim strMsg As String
        Dim SelectAlsoFlag As Boolean = True

        Dim alreadySelectedFlag As Boolean


        ' A database fluid occupies one root node, so only the first node's text is remembered,
        ' together with the temperature and the unit choices, to restore them after editing.
        If GetFluidTypeFromForm() = FluidTypeEnum.Fluid_Database And TVW_ProjectFluids.Nodes.Count > 0 Then 'save currently selected fluid name

            FluidName = TVW_ProjectFluids.Nodes.Item(0).Text
            SavedFluidTemp = CSingle(TXT_Temperature.Text)
            SavedFluidTempUnits = CMB_TemperatureUnits.Text

            SavedFluidDensityUnits = CMB_DensityUnits.Text
            SavedFluidLiquidViscUnits = CMB_ViscosityUnits.Text
            SavedFluidVaporPressureUnits = CMB_VaporPressureUnits.Text
        End If

        Cursor.Current = Cursors.WaitCursor
        fluidedit = New FluidEditListForm
        ' ShowDialog blocks until the editor closes, and the database list may have changed by the
        ' time it returns.
        fluidedit.ShowDialog(Me) 'show to user so user can edit 

        If GetFluidTypeFromForm() = FluidTypeEnum.Fluid_Database And TVW_ProjectFluids.Nodes.Count > 0 Then

            ' The available list is reloaded so the search below sees the edited database.
            LoadFluidsIntoList(FluidTypeEnum.Fluid_Database, LVW_AvailableFluids, SelectAlsoFlag)

            ' FindItemWithText matches only an item whose whole text equals FluidName.
            If LVW_AvailableFluids.Items.Count > 0 Then
                ' Subitems are searched as well, starting from the first item.
                Selectedfluid = LVW_AvailableFluids.FindItemWithText(FluidName, True, 0, False)
            End If

            ' An empty list leaves Selectedfluid at Nothing, so that case is also handled as a
            ' removed fluid.
            If Selectedfluid Is Nothing Then 'fluid not in list so deselect it in the SYSTEM data

                strMsg = "Previously specified custom fluid '" & FluidName & "' is no longer in the database."
                ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)

                ' Slot 1 holds the single database fluid; naming it "None" marks it as unselected.
                SystemData.ProjectFluid(1).FluidName = "None"
                TVW_ProjectFluids.Nodes.Clear()

                ' Unit selections captured before the editor opened are restored, because clearing
                ' the fluid can otherwise leave the combos changed.
                CMB_DensityUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_DensityUnits, SavedFluidDensityUnits)
                CMB_ViscosityUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_ViscosityUnits, SavedFluidLiquidViscUnits)
                CMB_VaporPressureUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_VaporPressureUnits, SavedFluidVaporPressureUnits)
            Else
                'reselect the custon fluid

                TXT_Temperature.Text = ToSTR(SavedFluidTemp)
                CMB_TemperatureUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_TemperatureUnits, SavedFluidTempUnits, False, alreadySelectedFlag)

                ' The Leave handler is called directly, so the restored temperature gets the same
                ' processing as when the user tabs out of the box.
                TXT_Temperature_Leave(TXT_Temperature, New System.EventArgs())

            End If

        End If

    End Sub


    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click

        Get_Help(Me.HelpContextID)

    End Sub

    ''' <summary>
    ''' Commits the dialog. Simple slurry mode has its own validation and then jumps to the common
    ''' tail. Other modes first reject REFPROP fluids whose IR was not found, then run DataOnCloseOK
    ''' and per-type checks that may calculate or ask to confirm missing input. Every Exit Sub
    ''' before the tail leaves the dialog open with nothing committed.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click



        If EXE_Mode Then On Error Resume Next

        If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Then
            If Not DataOnCloseOKSimple() Then Exit Sub

            ' The slurry calculation runs only with a temperature entered and either a solid
            ' amount given or the no-solids option chosen.
            If Not String.IsNullOrEmpty(TXT_SimpleTemperature.Text) AndAlso (Not String.IsNullOrEmpty(TXT_SolidAmount.Text) Or OPT_SolidSource_NoSolids.Checked) Then
                Call BTN_CalcSlurryProps_Click(BTN_CalcSlurryProps, New System.EventArgs())
            End If
            ' This skips the REFPROP lookup check, DataOnCloseOK and all per-type prompts, going
            ' straight to the common tail.
            GoTo SkipDataOnCloseOKCall
        End If

        Select Case GetFluidTypeFromForm()
            Case FluidTypeEnum.Refprop_Database, FluidTypeEnum.Refprop_Mixture
                Dim index As Integer
                Dim RefPropIndex As Long
                Dim FluidNotFoundFlag As Boolean
                Dim StrMSg As String
                index = 0
                ' Check to see if the named refprops fluid is in the refprops database

                For Each RefPropIndex In RefProp.FluidIRsNotFound
                    ' Each IR in FluidIRsNotFound is tested against every top-level tree node.
                    ' The test is a substring match on the node name, and any hit keeps the
                    ' dialog open.
                    For index = 0 To TVW_ProjectFluids.Nodes.Count - 1
                        ' Contains is a substring test on the IR's text, so an IR of 5 also hits a
                        ' node named with 15.
                        If TVW_ProjectFluids.Nodes.Item(index).Name.Contains(RefPropIndex) Then
                            StrMSg = AFTAppName & " cannot find the fluid """ & TVW_ProjectFluids.Nodes.Item(index).Text & """ in the REFPROP fluid directory. Either the fluid file is corrupt, missing, or the data in the file has changed. Please remove and reselect the fluids."
                            ShowMessage(StrMSg, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
                            ' The loops keep running after a hit, so every unresolved fluid is
                            ' reported before the dialog stays open.
                            FluidNotFoundFlag = True
                        End If
                    Next
                Next
                If FluidNotFoundFlag Then Exit Sub
        End Select

        ' If DataOnCloseOK reports bad data, the dialog stays open.
        If Not DataOnCloseOK() Then Exit Sub 'if bad data then exit

        'Check if temp and pressure entered 
        Select Case GetFluidTypeFromForm()

            Case FluidTypeEnum.Fluid_Database, FluidTypeEnum.Unspecified_Fluid

                ' The calculation runs when a temperature exists and either density is still empty
                ' or solids are present. With solids present it recalculates even if density is
                ' already filled.
                If Not String.IsNullOrEmpty(TXT_Temperature.Text) And (String.IsNullOrEmpty(TXT_Density.Text) Or Not OPT_SolidSource_NoSolids.Checked) Then
                    BTN_Calculate_Click(BTN_Calculate, New System.EventArgs())
                End If

            Case FluidTypeEnum.Tornevia_Database, FluidTypeEnum.Tornevia_Mixture

                ' LDB fluids need no pressure to calculate. Every other Tornevia fluid needs both
                ' temperature and pressure.
                If Not String.IsNullOrEmpty(TXT_Temperature.Text) And (Not String.IsNullOrEmpty(TXT_Pressure.Text) Or Me.IsLDBFluid()) And (String.IsNullOrEmpty(TXT_Density.Text) Or Not OPT_SolidSource_NoSolids.Checked) Then
                    BTN_Calculate_Click(BTN_Calculate, New System.EventArgs())
                End If

                Dim strMsg As String

                strMsg = ""
                ' Missing pressure is checked first, so when both are blank only the pressure
                ' prompt appears. LDB fluids are never asked for pressure.
                If String.IsNullOrEmpty(TXT_Pressure.Text) And Not Me.IsLDBFluid() Then
                    strMsg = "You have not entered a pressure for the Tornevia fluid. If you exit this window the Tornevia selections will be lost. Do you still want to exit?"
                ElseIf String.IsNullOrEmpty(TXT_Temperature.Text) Then
                    strMsg = "You have not entered a temperature for the Tornevia fluid. If you exit this window the Tornevia selections will be lost. Do you still want to exit?"
                End If

                If Not String.IsNullOrEmpty(strMsg) Then
                    ' No is the default button. Answering No focuses the empty box and keeps the
                    ' dialog open, while Yes carries on to the commit tail.
                    If ShowMessage(strMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        If String.IsNullOrEmpty(TXT_Pressure.Text) And Not Me.IsLDBFluid() Then
                            With TXT_Pressure
                                ' Focus is only moved to a control that is enabled and visible,
                                ' because focusing a hidden or disabled box does nothing useful.
                                If .Enabled And .Visible Then .Focus()
                            End With

                        ElseIf String.IsNullOrEmpty(TXT_Temperature.Text) Then
                            With TXT_Temperature
                                If .Enabled And .Visible Then .Focus()
                            End With
                        End If
                        Exit Sub
                    End If


                End If
            Case FluidTypeEnum.ASME_Stream_Tables

                'might have temp and pressure ready to calc -- parameter level last 1. is "temp" and last 2 is "pressure" rather than the specific volume.
                If Not String.IsNullOrEmpty(TXT_Temperature.Text) And Not String.IsNullOrEmpty(TXT_Pressure.Text) And (String.IsNullOrEmpty(TXT_Density.Text) Or Not OPT_SolidSource_NoSolids.Checked) Then
                    BTN_Calculate_Click(BTN_Calculate, New System.EventArgs())
                End If

                Dim strMsg As String, strMsg2 As String

                strMsg = ""
                strMsg2 = " If you exit this window the input data will be lost."
                If String.IsNullOrEmpty(TXT_Pressure.Text) Then
                    strMsg = "You have not entered a pressure for the ASME steam table data." & strMsg2
                    strMsg += " Do you still want to exit?"
                ElseIf String.IsNullOrEmpty(TXT_Temperature.Text) Then
                    strMsg = "You have not entered a temperature for the ASME steam table data." & strMsg2
                    strMsg += " Do you still want to exit?"
                End If

                If Not String.IsNullOrEmpty(strMsg) Then
                    If ShowMessage(strMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        If System.String.IsNullOrEmpty(TXT_Pressure.Text) Then
                            With TXT_Pressure
                                If .Enabled And .Visible Then .Focus()
                            End With

                        ElseIf System.String.IsNullOrEmpty(TXT_Temperature.Text) Then
                            With TXT_Temperature
                                If .Enabled And .Visible Then .Focus()
                            End With

                        End If
                        Exit Sub
                    End If


                End If

            ' These types need no entry check and go straight to the commit tail.
            Case FluidTypeEnum.Ideal_Gas, FluidTypeEnum.ASPEN_OneBPFlash
                'Ignore
            Case FluidTypeEnum.Refprop_Database, FluidTypeEnum.Refprop_Mixture

                ' The REFPROP auto-calculation and prompts follow the same rules as the ASME case:
                ' pressure is checked before temperature, and No keeps the dialog open.
                If Not String.IsNullOrEmpty(TXT_Temperature.Text) And Not String.IsNullOrEmpty(TXT_Pressure.Text) And (String.IsNullOrEmpty(TXT_Density.Text) Or Not OPT_SolidSource_NoSolids.Checked) Then
                    BTN_Calculate_Click(BTN_Calculate, New System.EventArgs())
                End If

                Dim strMsg As String

                strMsg = ""
                If String.IsNullOrEmpty(TXT_Pressure.Text) Then
                    strMsg = "You have not entered a pressure for the REFPROP fluid. If you exit this window the REFPROP selections will be lost. Do you still want to exit?"
                ElseIf String.IsNullOrEmpty(TXT_Temperature.Text) Then
                    strMsg = "You have not entered a temperature for the REFPROP fluid. If you exit this window the REFPROP selections will be lost. Do you still want to exit?"
                End If

                If Not String.IsNullOrEmpty(strMsg) Then
                    If ShowMessage(strMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        If String.IsNullOrEmpty(TXT_Pressure.Text) Then
                            With TXT_Pressure
                                If .Enabled And .Visible Then .Focus()
                            End With

                        ElseIf String.IsNullOrEmpty(TXT_Temperature.Text) Then
                            With TXT_Temperature
                                If .Enabled And .Visible Then .Focus()
                            End With
                        End If
                        Exit Sub
                    End If


                End If
        End Select


SkipDataOnCloseOKCall:

        ' Both flags are passed to the calls below and tested afterwards; a True value stops the
        ' commit at that point.
        Dim CheckMixObjectCP, FluidHasEVPFlag As Boolean


        Call ClearOutputWindows(False, True, True, CheckMixObjectCP, True)

        If CheckMixObjectCP Then Exit Sub

        ' The transfer happens before the EVP check, so an Exit on FluidHasEVPFlag leaves the
        ' dialog open after the data has already been transferred.
        Call TransferSystemData(FluidHasEVPFlag)

        If FluidHasEVPFlag Then Exit Sub

        ' Form input is refilled only on initial load and only when at least one pipe exists.
        If MaxPipeIndex > 0 And mvarFormUsageType = formUsageTypeEnum.forminitialLoad Then Call FormInputFillData()

        If mvarFormUsageType = formUsageTypeEnum.forminitialLoad Then
            'initial loading of a file

            FORMMDI(MenuIDEnum.Menu_MDI_ProblemSetup) = IsFluidAllDefined()

            ' Workspace labels are refreshed only while the object-status toolbar button is
            ' pressed.
            If FORMMenus.tb_View_ShowObjectStatus.Pressed Then 'update work space labels if toolbar showing

                UpdateWorkspaceLabels(0)
            End If

            Dim AllOK As Boolean : AllOK = False

            ' The Calculate menu is enabled exactly when CheckAllDefined returns True.
            If CheckAllDefined(AllOK) Then
                FORMMDI(MenuIDEnum.Menu_MDI_Calculate) = True
            Else
                FORMMDI(MenuIDEnum.Menu_MDI_Calculate) = False
            End If

            ' The general list is refreshed now only if the model data window is active; otherwise
            ' WorkspaceChangeFlag defers the refresh.
            If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
                Call FillGeneralList()
            Else
                WorkspaceChangeFlag = True
            End If

        End If

        ' In settling slurry mode both the steady and transient slurry output parameter sets are
        ' updated.
        If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then ' slurry option is on

            ChangeSlurryOutputParameters(SlurryOutputParams)
            ChangeSlurryOutputParameters(SlurryTransOutputParams)


        End If

        ' Any commit marks the model as unsaved without erasing output.
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput


        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub


    ''' <summary>
    ''' Copies each root node of TVW_ProjectFluids into SystemData.ProjectFluid as a new CFluid,
    ''' either a single fluid or a mixture built from the node's children, and then rebinds
    ''' CurrentFluidObj to the entry in use.
    ''' </summary>
    Private Sub SaveTorneviaFluid()
        If EXE_Mode Then On Error Resume Next 'continue to next line in code automatically

        Dim z, j, parentLocation, fluidNumber As Integer

        Dim iTreeNode As TreeNode
        Dim Treenumber As Integer = 0
        ' TreeView.Nodes holds only root nodes, so this counts top-level fluids and mixtures, not
        ' their components.
        For Each iTreeNode In TVW_ProjectFluids.Nodes()
            Treenumber = Treenumber + 1
        Next
        If mvarFormUsageType = formUsageTypeEnum.forminitialLoad Then
            ' An option of 3 or less is treated as single phase: the array is not resized and
            ' nodes are written from slot 1 upward.
            If GetOption(FRM_Constant) <= 3 Then 'single phase

                parentLocation = 1
                fluidNumber = 1
            Else
                SystemData.NumberOfProjectFluids = Treenumber

                If SystemData.NumberOfProjectFluids > 0 Then
                    ' ReDim without Preserve drops all earlier entries. A count of N gives indices
                    ' 0 to N, and slots 1 to N are filled.
                    ReDim SystemData.ProjectFluid(SystemData.NumberOfProjectFluids)
                    SystemData.ProjectFluid(1) = New CFluid
                    SystemData.ProjectFluid(1).ClearAllMixtures()
                End If

            End If
        Else
            ' For other usage types, every node targets the pipe's own fluid slot.
            parentLocation = PipeFluidObjectIndex
            fluidNumber = PipeFluidObjectIndex
        End If
        Treenumber = 0

        Dim mixnumber As Integer = 0
        For Each iTreeNode In TVW_ProjectFluids.Nodes()
            If iTreeNode.Parent Is Nothing Then
                Treenumber = Treenumber + 1

                ' For pipe or group properties each root node writes the same slot, so the last
                ' one wins. For example, two roots with PipeFluidObjectIndex 3 both go to slot 3,
                ' and the second remains.
                If mvarFormUsageType = formusageEnum.formusagePipeProperties Or mvarFormUsageType = formusageEnum.formusageGroupProperties Then
                    Treenumber = parentLocation
                End If

                ' Each node replaces its slot with a fresh CFluid, including the object created
                ' just after the ReDim.
                SystemData.ProjectFluid(Treenumber) = New CFluid

                With SystemData.ProjectFluid(Treenumber)

                    .FluidType = GetFluidTypeFromForm()

                    Select Case SysPropFluidType(iTreeNode.Tag)


                        ' mixnumber counts mixtures in tree order, so the first mixture gets
                        ' CPMixtureNumber 1 whatever slot it lands in.
                        Case 1 'Tornevia mixture
                            .FluidName = RemoveEndParentheticalString((iTreeNode.Text))
                            .FluidNameAlias = GetAliasName(.FluidName)

                            mixnumber = mixnumber + 1

                            .CPFluid_IR = 0
                            .CPMixtureNumber = mixnumber
                            j = 0

                            ' One item is added per child, but data is filled only while j is
                            ' within CPNumFluidsInMixture.
                            For z = iTreeNode.FirstNode.Index To iTreeNode.LastNode.Index

                                j = j + 1
                                .AddMixtureItem()
                                If j <= .CPNumFluidsInMixture Then
                                    .CPMixture(j).Fluidname = RemoveEndParentheticalString((iTreeNode.Nodes.Item(z).Text))
                                    .CPMixture(j).FluidNameAlias = GetAliasName((.CPMixture(j).Fluidname))

                                    .CPMixture(j).FluidIR = SysPropGetIR(iTreeNode.Nodes.Item(z).Name)
                                    ' A component's Tag must hold its fraction as text that
                                    ' converts to Single.
                                    .CPMixture(j).MixtureFraction = CSingle(iTreeNode.Nodes.Item(z).Tag)
                                End If
                            Next z

                        Case Else
                            ' A single fluid keeps its node text unchanged and takes its IR from
                            ' the node's Tag.
                            .FluidName = iTreeNode.Text
                            .FluidNameAlias = GetAliasName(.FluidName)

                            .CPMixtureNumber = 0
                            .CPFluid_IR = SysPropGetIR(CStr(iTreeNode.Tag))

                    End Select
                    .MaxTemp = TempMaxTemperature
                    .MinTemp = TempMinTemperature
                    .TemperatureUnits = ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)

                End With



            End If
        Next

        ' A multi-fluid initial load only writes the log and leaves CurrentFluidObj as it was.
        ' Every other path points it at the slot just written.
        If mvarFormUsageType = formUsageTypeEnum.forminitialLoad Then
            If GetOption(FRM_Constant) <= 3 Then 'single phase

                CurrentFluidObj = SystemData.ProjectFluid(1)
            Else
                Call WriteLog()
            End If
        Else
            CurrentFluidObj = SystemData.ProjectFluid(PipeFluidObjectIndex)
        End If
    End Sub

    ''' <summary>
    ''' Same tree-to-ProjectFluid walk as SaveTorneviaFluid, but each new entry also takes the
    ''' composition held by CurrentFluidObj before it is rebound at the end.
    ''' </summary>
    Private Sub SaveRefPropFluid()
        If EXE_Mode Then On Error Resume Next 'continue to next line in code automatically

        Dim z, j, parentLocation, fluidNumber As Integer

        Dim iTreeNode As TreeNode
        Dim Treenumber As Integer = 0
        For Each iTreeNode In TVW_ProjectFluids.Nodes()
            Treenumber = Treenumber + 1
        Next
        If mvarFormUsageType = formUsageTypeEnum.forminitialLoad Then
            If GetOption(FRM_Constant) <= 3 Then 'single phase

                parentLocation = 1
                fluidNumber = 1
            Else
                SystemData.NumberOfProjectFluids = Treenumber

                If SystemData.NumberOfProjectFluids > 0 Then
                    ReDim SystemData.ProjectFluid(SystemData.NumberOfProjectFluids)
                    SystemData.ProjectFluid(1) = New CFluid
                    SystemData.ProjectFluid(1).ClearAllMixtures()
                End If

            End If
        Else
            parentLocation = PipeFluidObjectIndex
            fluidNumber = PipeFluidObjectIndex
        End If
        Treenumber = 0

        Dim mixnumber As Integer = 0
        For Each iTreeNode In TVW_ProjectFluids.Nodes()
            If iTreeNode.Parent Is Nothing Then
                Treenumber = Treenumber + 1

                If mvarFormUsageType = formusageEnum.formusagePipeProperties Or mvarFormUsageType = formusageEnum.formusageGroupProperties Then
                    Treenumber = parentLocation
                End If

                SystemData.ProjectFluid(Treenumber) = New CFluid

                With SystemData.ProjectFluid(Treenumber)

                    .FluidType = GetFluidTypeFromForm()

                    Select Case SysPropFluidType(iTreeNode.Tag)


                        Case 1 'Tornevia mixture
                            .FluidName = RemoveEndParentheticalString((iTreeNode.Text))
                            .FluidNameAlias = GetAliasName(.FluidName)

                            mixnumber = mixnumber + 1

                            .CPFluid_IR = 0
                            .CPMixtureNumber = mixnumber
                            j = 0

                            For z = iTreeNode.FirstNode.Index To iTreeNode.LastNode.Index

                                j = j + 1
                                .AddMixtureItem()
                                If j <= .CPNumFluidsInMixture Then
                                    .CPMixture(j).Fluidname = RemoveEndParentheticalString((iTreeNode.Nodes.Item(z).Text))
                                    .CPMixture(j).FluidNameAlias = GetAliasName((.CPMixture(j).Fluidname))

                                    .CPMixture(j).FluidIR = SysPropGetIR(iTreeNode.Nodes.Item(z).Name)
                                    .CPMixture(j).MixtureFraction = CSingle(iTreeNode.Nodes.Item(z).Tag)
                                End If
                            Next z

                        Case Else
                            .FluidName = iTreeNode.Text
                            .FluidNameAlias = GetAliasName(.FluidName)

                            .CPMixtureNumber = 0
                            .CPFluid_IR = SysPropGetIR(CStr(iTreeNode.Tag))

                    End Select

                    ' This reads CurrentFluidObj before the rebinding at the end of the routine,
                    ' so every entry gets the composition that was current when the routine was
                    ' entered.
                    .RefPropComposition = CurrentFluidObj.RefPropComposition
                    .MaxTemp = TempMaxTemperature
                    .MinTemp = TempMinTemperature
                    .TemperatureUnits = ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)

                End With



            End If
        Next

        If mvarFormUsageType = formUsageTypeEnum.forminitialLoad Then
            If GetOption(FRM_Constant) <= 3 Then 'single phase

                CurrentFluidObj = SystemData.ProjectFluid(1)
            Else
                Call WriteLog()
            End If
        Else
            CurrentFluidObj = SystemData.ProjectFluid(PipeFluidObjectIndex)
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected root fluid and all of its component nodes from the tree, passing each
    ''' name through RemoveAlias first. A node must be selected before this is called.
    ''' </summary>
    Friend Sub RemoveFluid()
        Dim Node As TreeNode
        Dim FluidName As String = ""
        Dim i As Integer = 0

        With TVW_ProjectFluids
            ' remove all aliases
            While .SelectedNode.Nodes.Count <> 0
                ' Always taking child 0 and removing it lets the loop drain the children until
                ' none remain.
                Node = .SelectedNode.Nodes.Item(0)

                FluidName = Node.Text
                Call RemoveAlias(FluidName)
                ' Whatever RemoveAlias left in FluidName is written back to the node before the
                ' node is removed.
                Node.Text = FluidName

                .Nodes.Remove(.SelectedNode.Nodes.Item(0))


            End While
            Node = .SelectedNode
            FluidName = Node.Text
            Call RemoveAlias(FluidName)
            Node.Text = FluidName

            TXT_Alias.Text = ""
            .Nodes.Remove((.SelectedNode))
            ' With the tree empty, the Remove and Edit Mixture buttons have nothing to act on, so
            ' they are disabled.
            If .Nodes.Count = 0 Then
                BTN_Remove.Enabled = False
                BTN_EditMixture.Enabled = False
            End If
        End With

        ' Only database and unspecified fluids reset CurrentFluidObj's name; other types keep it.
        Select Case GetFluidTypeFromForm()
            Case FluidTypeEnum.Fluid_Database, FluidTypeEnum.Unspecified_Fluid
                CurrentFluidObj.FluidName = "None"


        End Select

        LBL_TempRange.Visible = False

    End Sub

    ''' <summary>
    ''' Prepares a CreateMixtureForm before it is shown: a default mixture name, the component list
    ''' for the chosen database, and labels for the current fraction basis.
    ''' </summary>
    Private Sub SetupMixtureForm(ByVal mixtureform As CreateMixtureForm)
        With mixtureform
            .TXT_NewMixtureName.Text = GetNewMixtureDefaultName()
            ' The REFPROP list is loaded unless the Tornevia option is checked.
            If OPT_Database_Tornevia.Checked Then 'add fluids based on category
                LoadFluidsIntoList(FluidTypeEnum.Tornevia_Database, mixtureform.LVW_AvailableFluids)
            Else
                LoadFluidsIntoList(FluidTypeEnum.Refprop_Database, mixtureform.LVW_AvailableFluids)
            End If
            ' set mole/mass labels accordingly


            ' Row 0, column 2 of the composition grid is the fraction column header. An option
            ' other than 1 or 2 leaves the header and label unchanged.
            Select Case GetOption(FRM_MixFractionBasis)

                Case 1 'mass
                    .GRD_Composition.Item(2, 0).Value = "Mass Fraction (%)"
                    .LBL_Fraction.Text = "Mass &Fraction:"
                Case 2 'Mole
                    .GRD_Composition.Item(2, 0).Value = "Mole Fraction (%)"
                    .LBL_Fraction.Text = "Mole &Fraction:"
            End Select

        End With
    End Sub
    ''' <summary>
    ''' Finds the entry in TempCPFluidname that matches the name without its trailing parenthetical,
    ''' and stores the new alias at the same index. An empty alias or no match changes nothing; for
    ''' example, with NumFluidAlias 0 the loop never runs.
    ''' </summary>
    Private Sub SetAliasName(ByRef FullFluidName As String, ByRef NewAliasName As String)
        Dim p As Integer
        Dim TestString As String
        Dim aliasfound As Boolean

        TestString = RemoveEndParentheticalString(FullFluidName)

        aliasfound = False
        For p = 1 To NumFluidAlias
            ' Under Option Compare Text this equality ignores case.
            If (TempCPFluidname(p) = TestString) Then
                aliasfound = True
                Exit For
            End If
        Next p

        ' Because the loop exits as soon as it matches, p still holds the index of the match here.
        If aliasfound = True And Not String.IsNullOrEmpty(NewAliasName) Then
            TempCPFluidnameAlias(p) = NewAliasName
        End If
    End Sub
#End Region
End Class
