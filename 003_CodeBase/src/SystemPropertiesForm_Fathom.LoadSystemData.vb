' Fills the system properties form from the saved system data and the current fluid object in a
' single pass, with LoadFlag raised while it runs. It first settles the slurry mode, which can
' hand off to the simple-slurry loader and stop there. Otherwise it marks the fluid database
' option and branches on the fluid's database type to rebuild the project fluid tree, the unit
' combos, the temperature and pressure text and the computed properties. Fluids with no database,
' no name or the name "None" instead take density, viscosity and vapor pressure straight from
' system data. Option Compare Text makes each string = comparison here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraBars
Imports System.Threading.Thread
Imports System.IO

Partial Friend Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

#Region "Load and Cancel System Data"
    ''' <summary>
    ''' Steps run in a fixed order: units and slurry mode first, then database-specific fluid
    ''' loading, then the fallback for user-entered properties, then alias, environment, property
    ''' variation, constant density, fraction, accuracy and viscosity model settings, and finally
    ''' ATK data. Later steps read controls that earlier steps filled, such as the temperature and
    ''' pressure text boxes and the project fluid tree, so reordering the branches can leave those
    ''' controls empty when they are read.
    ''' </summary>
    Private Sub Load_SystemData()
        '-------------------------------------------------------------------------------
        'Loads information stored in SystemData file
        '-------------------------------------------------------------------------------
        'Change History:
        '   07/??/97 - Added comments.
        '   07/08/98 - Made fluid database loading more integrated.
        '   08/27/98 - Handles new TorneVia databases
        '   11/18/98 - Moved 'ArrangeControlStates' to ShowForm routine.
        '   05/20/99 - Fluid selection stored as a tree object instead of OptionButton array
        '   12/17/99 - Added code to notice if there is a problem with slurry modeling selection
        '                       and basic simple mode has been selected (which is not allowed anymore)
        '-------------------------------------------------------------------------------

        Dim Status As Boolean
        ' Set only when the density units are empty, the form is not used for group properties and
        ' the fluid has a name. For a custom-database fluid it later sends the tree through the
        ' Add button handler instead of adding a node directly.
        Dim TorneviaSteamFluid As Boolean
        Dim DummyString As String
        ' Holds the project fluid tree node that is selected and then passed to the node-click
        ' handler, so that handler loads that fluid as if the user had clicked it.
        Dim RootNode As TreeNode

        ' Stays True while controls are filled from stored data and is cleared as the last step of
        ' the full path.
        LoadFlag = True
        TorneviaSteamFluid = False

        '   Load unit systems
        LoadUnits()

        ' Runs before the slurry check, so the non-Newtonian list is filled even when the
        ' simple-slurry path returns early.
        LoadNonNewtonianJctsIntoList()
        ' Settling mode with a simple slurry type is handled entirely by Load_SimpleSlurry, and
        ' returning here skips every step below.
        If (WORKMOD.SlurryMode = slurrymodeEnum.slurrymodeSettling) Then
            If (COMPDATA.SystemData.SlurryType = GlobalMod.slrSlurryTypeEnum.slurrytypeSimple) Then
                Load_SimpleSlurry()
                Exit Sub
            End If
        ElseIf (WORKMOD.SlurryMode <> slurrymodeEnum.slurrymodeJalbelia) Then
            COMPDATA.SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeNotSet
            ResetSolidsObjInfo()
        End If

        ' Both operands of And are evaluated. The block runs only when no density units are stored
        ' and the form is not in group-properties usage. A named fluid sets the flag, and its name
        ' is blanked unless it comes from the custom standard database. An unnamed fluid gets an
        ' empty name.
        If EmptyString(COMPDATA.SystemData.DensityUnits) And Not (mvarFormUsageType = formusageEnum.formusageGroupProperties) Then
            DummyString = ""
            If Not EmptyString(CurrentFluidObj.FluidName) Then
                DummyString = CurrentFluidObj.FluidName.Trim
                TorneviaSteamFluid = True
                If CurrentFluidObj.FluidType <> FLUIDDBAFTSTANDARD Then
                    CurrentFluidObj.FluidName = ""
                End If
            Else
                CurrentFluidObj.FluidName = ""
            End If
        End If

        'Get flag for indicating which slurry calculation method is used and
        'set OPT_SlurryCalcMethod accordingly
        If WORKMOD.IsSettlingSlurryMode Then
            ' A stored method that matches none of the three cases leaves every calc-method option
            ' unchecked.
            Select Case COMPDATA.SystemData.SlurryCalcMethod
                Case slurrycalcEnum.slurrycalcMinimal
                    OPT_SlurryCalcMethod_Minimal.Checked = True
                Case slurrycalcEnum.slurrycalcSimplified
                    OPT_SlurryCalcMethod_Simplified.Checked = True
                Case slurrycalcEnum.slurrycalcDetailed
                    OPT_SlurryCalcMethod_Detailed.Checked = True
            End Select

            ' In functional usage only the option matching the stored method stays enabled. If the
            ' stored method matches none of the three, all three are disabled.
            If mvarFormUsageType = FRMUSETYPEFUNC Then
                'Disable slurry calc. method options that the system is not using
                'since the calc. method(s) will not be changed in functional mode
                If COMPDATA.SystemData.SlurryCalcMethod <> slurrycalcEnum.slurrycalcMinimal Then OPT_SlurryCalcMethod_Minimal.Enabled = False
                If COMPDATA.SystemData.SlurryCalcMethod <> slurrycalcEnum.slurrycalcSimplified Then OPT_SlurryCalcMethod_Simplified.Enabled = False
                If COMPDATA.SystemData.SlurryCalcMethod <> slurrycalcEnum.slurrycalcDetailed Then OPT_SlurryCalcMethod_Detailed.Enabled = False
            End If
        End If

        With CurrentFluidObj
            'Setup database option values
            Select Case .FluidType
                ' Selects the database option for the current fluid type. A type outside these
                ' cases leaves every database option as it was.
                Case FLUIDDBUNSPECIFIED : OPT_Database_Unspecified.Checked = True
                Case FLUIDDBAFTSTANDARD : OPT_Database_AFTStandard.Checked = True
                Case FLUIDDBTORNEVIA : OPT_Database_Tornevia.Checked = True
                ' The TorneVia per-unit type shares the plain TorneVia option.
                Case FLUIDDBTORNEVIAPUNIT : OPT_Database_Tornevia.Checked = True
                Case FLUIDDBASMESTEAM : OPT_Database_ASMESteam.Checked = True
                Case FLUIDDBBAYERLIQUOR : OPT_Database_BayerLiquor.Checked = True
                Case FLUIDDBREFPROPMIX, FLUIDDBREFPROPSINGLE : OPT_Database_RefProp.Checked = True
            End Select

            'Initialize units parameters from SystemData file
            Status = CompData.Change_ComboBox_ListIndex(CMB_DensityUnits, COMPDATA.SystemData.DensityUnits.Trim)
            ' Each call overwrites Status, and none of these three results is tested. They only
            ' position the unit combos before the per-database branches.
            Status = CompData.Change_ComboBox_ListIndex(CMB_ViscosityUnits, COMPDATA.SystemData.ViscosityUnits.Trim)
            Status = CompData.Change_ComboBox_ListIndex(CMB_VaporPressureUnits, COMPDATA.SystemData.VaporPressureUnits.Trim)

            ' The per-database reload only runs for a named fluid. An empty name skips straight to
            ' the user-specified block below.
            If Not String.IsNullOrEmpty(.FluidName) Then
                Dim AlertText As String
                'Retrieve current fluid by searching for fluid name in available fluids listview
                Select Case .FluidType
                    Case FLUIDDBAFTSTANDARD
                        ' Only an item whose whole text equals the name, ignoring case, is found.
                        Dim item As System.Windows.Forms.ListViewItem
                        ' The count check stops the search from running on an empty list, where
                        ' start index 0 would be out of range. When the list is empty, item stays
                        ' Nothing and the not-found path runs.
                        If LVW_AvailableFluids.Items.Count > 0 Then item = LVW_AvailableFluids.FindItemWithText(.FluidName, True, 0, False)
                        If item Is Nothing Then
                            ' Option Compare Text makes this comparison case-insensitive. For
                            ' example, name "Brine2" with alias "Cooling Brine" produces the
                            ' message "Could not find custom fluid 'Cooling Brine' (Brine2)".
                            If .FluidName = .FluidNameAlias Then
                                AlertText = "Could not find custom fluid '" & .FluidName & "' in user database."
                            Else
                                AlertText = "Could not find custom fluid '" & .FluidNameAlias & "' (" & .FluidName & ") in user database."
                            End If
                            AlertText &= " You cannot use this fluid unless it is added to a fluid database."
                            Cursor.Current = Cursors.Default
                            COMMON.ShowMessage(AlertText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, , , )
                            ' Calls the Add to Database handler directly so the user can add the
                            ' fluid, then the list is searched again. If the fluid is still
                            ' absent, item stays Nothing and no tree node is built.
                            BTN_AddToDatabase_Click(BTN_AddToDatabase, New EventArgs)
                            If LVW_AvailableFluids.Items.Count > 0 Then item = LVW_AvailableFluids.FindItemWithText(.FluidName, True, 0, False)
                        End If
                        If item IsNot Nothing Then
                            item.Selected = True
                            ' NumberOfProjectFluids is converted with CDbl, and a zero count
                            ' leaves the project fluid tree untouched.
                            If CDbl(COMPDATA.SystemData.NumberOfProjectFluids) > 0 Then
                                ' On the flagged path the Add button handler builds the tree and
                                ' its first root node is used. Otherwise a root node with key "n1"
                                ' and no parent is added under the fluid name.
                                If TorneviaSteamFluid Then
                                    Call BTN_Add_Click(BTN_Add, New EventArgs)
                                    RootNode = TVW_ProjectFluids.Nodes(0)
                                Else
                                    RootNode = AddNodeToTreeView(TVW_ProjectFluids, "", "n1", .FluidName)
                                End If
                                TVW_ProjectFluids.SelectedNode = RootNode
                                ' A synthetic single left-click at (0,0) runs the node-click
                                ' handler, which loads the selected fluid into the form.
                                Call TVW_ProjectFluids_NodeClick(TVW_ProjectFluids,
                                                                New TreeNodeMouseClickEventArgs(RootNode,
                                                                                                MouseButtons.Left,
                                                                                                1, 0, 0))
                            End If
                        End If
                        ' Needs at least one node in the project fluid tree. If the fluid was not
                        ' found and no node was added, none of the temperature, alias or calculate
                        ' setup below runs.
                        If .FluidType = FLUIDDBAFTSTANDARD And TVW_ProjectFluids.Nodes.Count > 0 Then
                            ArrangeControlStates()
                            SetupIndependentType()
                            If WORKMOD.IsSettlingSlurryMode Then
                                ' Only the first project fluid decides whether solids are loaded
                                ' here. LoadSolidInfo expects Celsius, so the stored temperature
                                ' is converted first. A stored 68 in Fahrenheit units becomes 20,
                                ' and 0 is passed when no temperature units are stored.
                                If COMPDATA.SystemData.ProjectFluid(1).IndependentVariableType = VAR_TEMPERATURE Then
                                    Dim TempTemperature As Single
                                    If UnitsExist(COMPDATA.SystemData.TemperatureUnits) Then
                                        TempTemperature = UNITS.ConvertTemperature(COMPDATA.SystemData.Temperature, COMPDATA.SystemData.TemperatureUnits, "deg. C")
                                    Else
                                        TempTemperature = 0
                                    End If
                                    LoadSolidInfo(TempTemperature)
                                End If
                            End If
                            ' All three independent-variable types take identical steps. Any other
                            ' type sets no temperature and transfers no property data.
                            Select Case COMPDATA.SystemData.ProjectFluid(1).IndependentVariableType
                                Case VAR_TEMPERATURE
                                    UpdateTemperatureRange()
                                    Status = CompData.Change_ComboBox_ListIndex(CMB_TemperatureUnits, COMPDATA.SystemData.TemperatureUnits)
                                    ' The temperature text is filled and custom property data
                                    ' transferred only when the stored temperature units exist in
                                    ' the combo.
                                    If Status Then
                                        TXT_Temperature.Text = ToSTR(COMPDATA.SystemData.Temperature)
                                        Call TransferCustomPropertyData(CloseFormFlag)
                                    End If

                                Case VAR_PRESSURE
                                    UpdateTemperatureRange()
                                    Status = CompData.Change_ComboBox_ListIndex(CMB_TemperatureUnits, COMPDATA.SystemData.TemperatureUnits)
                                    If Status Then
                                        TXT_Temperature.Text = ToSTR(COMPDATA.SystemData.Temperature)
                                        Call TransferCustomPropertyData(CloseFormFlag)
                                    End If

                                Case VAR_NUMBERTYPES
                                    UpdateTemperatureRange()
                                    Status = CompData.Change_ComboBox_ListIndex(CMB_TemperatureUnits, COMPDATA.SystemData.TemperatureUnits)
                                    If Status Then
                                        TXT_Temperature.Text = ToSTR(COMPDATA.SystemData.Temperature)
                                        Call TransferCustomPropertyData(CloseFormFlag)
                                    End If
                            End Select

                            ' The alias is registered before it is set, and the calculate button
                            ' is enabled only on this found-fluid path.
                            Call AddNewAlias(.FluidName)
                            Call SetAliasName(.FluidName, .FluidNameAlias)
                            BTN_Calculate.Enabled = True
                            'SetHTOption called here to set the HT choice if applicable
                            Call SetHTOption()
                        End If

                    ' The tree is loaded from the TorneVia database first because the node count
                    ' checked below depends on it. The phase options are set from the stored
                    ' phase, and a phase other than liquid or gas checks neither.
                    Case FLUIDDBTORNEVIA, FLUIDDBTORNEVIAPUNIT   'TorneVia fluid database
                        Call LoadTorneviaIntoTree()
                        Select Case COMPDATA.SystemData.TorneviaPhase
                            Case CP_LIQUID : OPT_Phase_Liquid.Checked = True
                            Case CP_GAS : OPT_Phase_Gas.Checked = True
                        End Select

                        If TVW_ProjectFluids.Nodes.Count > 0 Then
                            ArrangeControlStates()
                            ' LDB fluids skip the pressure load. The fluid's max and min
                            ' temperatures are stored before UpdateTemperatureRange so that the
                            ' range it shows uses them.
                            If Not IsLDBFluid() Then
                                Status = CompData.Change_ComboBox_ListIndex(CMB_PressureUnits, COMPDATA.SystemData.PressureUnits)
                                If Status Then
                                    TXT_Pressure.Text = ToSTR(COMPDATA.SystemData.Pressure)
                                    TempMaxTemperature = .MaxTemp
                                    TempMinTemperature = .MinTemp
                                    UpdateTemperatureRange()
                                End If
                            End If

                            ' Temperature is loaded whatever the pressure outcome, but only if its
                            ' stored units are in the combo.
                            Status = CompData.Change_ComboBox_ListIndex(CMB_TemperatureUnits, COMPDATA.SystemData.TemperatureUnits)
                            If Status Then
                                TXT_Temperature.Text = ToSTR(COMPDATA.SystemData.Temperature)
                            End If
                            ' Uses the same Celsius conversion for LoadSolidInfo as the custom
                            ' database branch, with 0 when units are missing.
                            If WORKMOD.IsSettlingSlurryMode Then
                                Dim TempTemperature As Single
                                If UnitsExist(COMPDATA.SystemData.TemperatureUnits) Then
                                    TempTemperature = UNITS.ConvertTemperature(COMPDATA.SystemData.Temperature, COMPDATA.SystemData.TemperatureUnits, "deg. C")
                                Else
                                    TempTemperature = 0
                                End If
                                LoadSolidInfo(TempTemperature)
                            End If
                            BTN_Calculate.Enabled = True
                            'Check that the temperature was entered as well
                            If Not String.IsNullOrEmpty(TXT_Temperature.Text) And (Not String.IsNullOrEmpty(TXT_Pressure.Text) Or IsLDBFluid()) Then
                                Call CalculateTorneviaProps()
                            End If
                            ' Mixture creation stays off for TorneVia. RefProp turns it on below.
                            BTN_CreateMixture.Enabled = False
                        End If

                        ' In flow-type usage with the gas phase option selected, both
                        ' heat-transfer property variation options are disabled. This runs even
                        ' when the tree stayed empty.
                        If mvarFormUsageType = FRMFLOWTYPE And Common.GetOption(FRM_TorneviaPhase) = CP_GAS Then
                            OPT_PropertyVariation_HT.Enabled = False
                            OPT_PropertyVariation_HTMultFluid.Enabled = False
                        End If

                    Case FLUIDDBASMESTEAM  'Steam
                        '''You must call this code to make the ATK options work
                        'This was being called multiple times for flow mode with ATK calculation due to the following Raise event
                        'This raise mimics the other fluids. The check is added to only do this EXTRA ATK code once.
                        If (TVW_ProjectFluids.Nodes.Count = 0) Then Call OPT_Database_ASMESteam_CheckedChanged(Me.OPT_Database_ASMESteam, New System.EventArgs())
                        'Set option for 'phase' of steam
                        Select Case COMPDATA.SystemData.TorneviaPhase
                            ' A phase other than liquid or gas leaves both phase options
                            ' unchanged.
                            Case CP_LIQUID : OPT_Phase_Liquid.Checked = True
                            Case CP_GAS : OPT_Phase_Gas.Checked = True
                        End Select
                        ' Unlike the custom and Bayer branches, the alias is set before any tree
                        ' node check, so a steam fluid always gets its alias registered.
                        Call AddNewAlias(.FluidName)
                        Call SetAliasName(.FluidName, .FluidNameAlias)

                        ArrangeControlStates()

                        ' The steam temperature limits are shown only once the stored pressure
                        ' units are accepted and the pressure text is filled.
                        Status = CompData.Change_ComboBox_ListIndex(CMB_PressureUnits, COMPDATA.SystemData.PressureUnits)
                        If Status Then
                            TXT_Pressure.Text = ToSTR(COMPDATA.SystemData.Pressure)
                            Call ShowSteamCalcTempLimits()
                        End If

                        ' The temperature text is filled only when the stored temperature units
                        ' exist in the combo.
                        Status = CompData.Change_ComboBox_ListIndex(CMB_TemperatureUnits, COMPDATA.SystemData.TemperatureUnits)
                        If Status Then
                            TXT_Temperature.Text = ToSTR(COMPDATA.SystemData.Temperature)
                        End If
                        ' Converts the stored temperature to Celsius for LoadSolidInfo in settling
                        ' mode, using 0 when no temperature units are stored.
                        If WORKMOD.IsSettlingSlurryMode Then
                            Dim TempTemperature As Single
                            If UnitsExist(COMPDATA.SystemData.TemperatureUnits) Then
                                TempTemperature = UNITS.ConvertTemperature(COMPDATA.SystemData.Temperature, COMPDATA.SystemData.TemperatureUnits, "deg. C")
                            Else
                                TempTemperature = 0
                            End If
                            LoadSolidInfo(TempTemperature)
                        End If
                        ' The calculate button is enabled whether or not the temperature and
                        ' pressure loaded.
                        BTN_Calculate.Enabled = True
                        ' Steam properties need both temperature and pressure. Unlike TorneVia and
                        ' RefProp, there is no LDB exception here.
                        If Not String.IsNullOrEmpty(TXT_Temperature.Text) And Not String.IsNullOrEmpty(TXT_Pressure.Text) Then
                            SteamCalcPropsForForm()
                        End If

                    Case FLUIDDBBAYERLIQUOR   'Bayer Fluid Database
                        Dim item As ListViewItem
                        ' Option Compare Text makes this comparison case-insensitive. The built-in
                        ' user-specified liquor is loaded and then located through the
                        ' one-argument search, which matches item text that begins with the
                        ' parenthesised label.
                        If .FluidName = "User Specified Bayer Liquor" Then
                            LoadBayerFluidInfo()
                            item = LVW_AvailableFluids.FindItemWithText("(User Specified Bayer Liquor)")
                        Else
                            ' Named Bayer fluids must match an item's whole text, ignoring case.
                            ' If none matches, the user is warned, offered the Add to Database
                            ' handler, and the list is searched once more.
                            item = LVW_AvailableFluids.FindItemWithText(.FluidName, True, 0, False)
                            If item Is Nothing Then
                                AlertText = "Could not find custom Bayer fluid '" & .FluidName & "' in user database. You cannot use this fluid unless it is added to a fluid database."
                                Cursor.Current = Cursors.Default
                                COMMON.ShowMessage(AlertText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, , , )
                                BTN_AddToDatabase_Click(BTN_AddToDatabase, New EventArgs)
                                item = LVW_AvailableFluids.FindItemWithText(.FluidName, True, 0, False)
                            End If
                        End If
                        If item IsNot Nothing Then
                            item.Selected = True
                            ' The tree node's key comes from the list item's Tag. After the
                            ' simulated click, the Bayer fluid information is loaded again.
                            If CDbl(COMPDATA.SystemData.NumberOfProjectFluids) > 0 Then
                                RootNode = AddNodeToTreeView(TVW_ProjectFluids,
                                                            "",
                                                            CStr(item.Tag),
                                                            .FluidName)

                                TVW_ProjectFluids.SelectedNode = RootNode
                                Call TVW_ProjectFluids_NodeClick(TVW_ProjectFluids,
                                                                New TreeNodeMouseClickEventArgs(RootNode,
                                                                                                MouseButtons.Left,
                                                                                                1, 0, 0))
                                Call LoadBayerFluidInfo()
                            End If
                        End If
                        If TVW_ProjectFluids.Nodes.Count > 0 Then
                            ArrangeControlStates()
                            SetupIndependentType()
                            ' Bayer solids are loaded when the fluid has solids added, not by
                            ' slurry mode as in the other branches. The temperature is converted
                            ' to Celsius, with 0 when no units are stored.
                            If .NumSolidsAdded > 0 Then
                                Dim TempTemperature As Single
                                If UnitsExist(COMPDATA.SystemData.TemperatureUnits) Then
                                    TempTemperature = UNITS.ConvertTemperature(COMPDATA.SystemData.Temperature, COMPDATA.SystemData.TemperatureUnits, "deg. C")
                                Else
                                    TempTemperature = 0
                                End If
                                LoadSolidInfo(TempTemperature)
                            End If
                            ' All three types take identical steps and, unlike the custom branch,
                            ' do not call UpdateTemperatureRange. Any other type leaves
                            ' temperature unset.
                            Select Case COMPDATA.SystemData.ProjectFluid(1).IndependentVariableType
                                Case VAR_TEMPERATURE
                                    Status = CompData.Change_ComboBox_ListIndex(CMB_TemperatureUnits, COMPDATA.SystemData.TemperatureUnits)
                                    If Status Then
                                        TXT_Temperature.Text = ToSTR(COMPDATA.SystemData.Temperature)
                                        Call TransferBayerPropertyData(CloseFormFlag)
                                    End If

                                Case VAR_PRESSURE
                                    Status = CompData.Change_ComboBox_ListIndex(CMB_TemperatureUnits, COMPDATA.SystemData.TemperatureUnits)
                                    If Status Then
                                        TXT_Temperature.Text = ToSTR(COMPDATA.SystemData.Temperature)
                                        Call TransferBayerPropertyData(CloseFormFlag)
                                    End If

                                Case VAR_NUMBERTYPES
                                    Status = CompData.Change_ComboBox_ListIndex(CMB_TemperatureUnits, COMPDATA.SystemData.TemperatureUnits)
                                    If Status Then
                                        TXT_Temperature.Text = ToSTR(COMPDATA.SystemData.Temperature)
                                        Call TransferBayerPropertyData(CloseFormFlag)
                                    End If
                            End Select
                            ' Enabled only when the project fluid tree has a node.
                            BTN_Calculate.Enabled = True
                        End If

                    Case FLUIDDBREFPROPMIX, FLUIDDBREFPROPSINGLE   'RefProp Database
                        ' Loads the tree from the RefProp database before the node count test. The
                        ' phase options follow the stored phase as in the TorneVia branch.
                        Call LoadRefPropIntoTree()
                        Select Case COMPDATA.SystemData.TorneviaPhase
                            Case CP_LIQUID : OPT_Phase_Liquid.Checked = True
                            Case CP_GAS : OPT_Phase_Gas.Checked = True
                        End Select

                        ' Unlike TorneVia, pressure is loaded even for LDB fluids, but the
                        ' calculation test below still accepts an LDB fluid with no pressure text.
                        If TVW_ProjectFluids.Nodes.Count > 0 Then
                            ArrangeControlStates()
                            Status = CompData.Change_ComboBox_ListIndex(CMB_PressureUnits, COMPDATA.SystemData.PressureUnits)
                            If Status Then
                                TXT_Pressure.Text = ToSTR(COMPDATA.SystemData.Pressure)
                                TempMaxTemperature = .MaxTemp
                                TempMinTemperature = .MinTemp
                                UpdateTemperatureRange()
                            End If
                            Status = CompData.Change_ComboBox_ListIndex(CMB_TemperatureUnits, COMPDATA.SystemData.TemperatureUnits)
                            If Status Then
                                TXT_Temperature.Text = ToSTR(COMPDATA.SystemData.Temperature)
                            End If
                            ' Converts the stored temperature to Celsius for LoadSolidInfo in
                            ' settling mode, using 0 when no temperature units are stored.
                            If WORKMOD.IsSettlingSlurryMode Then
                                Dim TempTemperature As Single
                                If UnitsExist(COMPDATA.SystemData.TemperatureUnits) Then
                                    TempTemperature = UNITS.ConvertTemperature(COMPDATA.SystemData.Temperature, COMPDATA.SystemData.TemperatureUnits, "deg. C")
                                Else
                                    TempTemperature = 0
                                End If
                                LoadSolidInfo(TempTemperature)
                            End If
                            BTN_Calculate.Enabled = True
                            If Not String.IsNullOrEmpty(TXT_Temperature.Text) And (Not String.IsNullOrEmpty(TXT_Pressure.Text) Or IsLDBFluid()) Then
                                Call CalculateRefPropPropsForForm()
                            End If
                            ' Mixture creation is enabled only for RefProp, and only when the tree
                            ' has a node.
                            BTN_CreateMixture.Enabled = True
                        End If
                        ' In flow-type usage with the gas phase selected, the heat-transfer
                        ' variation options are disabled. This runs even when the tree stayed
                        ' empty.
                        If mvarFormUsageType = FRMFLOWTYPE And Common.GetOption(FRM_TorneviaPhase) = CP_GAS Then
                            OPT_PropertyVariation_HT.Enabled = False
                            OPT_PropertyVariation_HTMultFluid.Enabled = False
                        End If

                End Select
            End If

            'Set the de-selects and initialized units or load user defined properties
            If .FluidType = FLUIDDBUNSPECIFIED Or
                    String.IsNullOrEmpty(.FluidName) Or
                    .FluidName = "None" Then
                ' This block handles user-entered properties: no database, an empty name or "None"
                ' in any letter case. Each value is shown only when its stored units are found in
                ' the combo.
                Status = CompData.Change_ComboBox_ListIndex(CMB_DensityUnits, COMPDATA.SystemData.DensityUnits.Trim)
                If Status Then
                    TXT_Density.Text = ToSTR(COMPDATA.SystemData.Density)
                    ' Marks the full length of the density text as selected.
                    TXT_Density.SelectionLength = TXT_Density.Text.Length
                Else
                    'ONLY do this to clear the TEXT value if the form usage is not function mode. Functional mode does not allow changes to fluids.
                    If mvarFormUsageType <> FRMUSETYPEFUNC Then TXT_Density.Text = ""
                End If

                Status = CompData.Change_ComboBox_ListIndex(CMB_ViscosityUnits, COMPDATA.SystemData.ViscosityUnits.Trim)
                If Status Then
                    TXT_Viscosity.Text = ToSTR(COMPDATA.SystemData.Viscosity)
                Else
                    'ONLY do this to clear the TEXT value if the form usage is not function mode. Functional mode does not allow changes to fluids.
                    If mvarFormUsageType <> FRMUSETYPEFUNC Then TXT_Viscosity.Text = ""
                End If

                Status = CompData.Change_ComboBox_ListIndex(CMB_VaporPressureUnits, COMPDATA.SystemData.VaporPressureUnits.Trim)
                If Status Then
                    TXT_VaporPressure.Text = ToSTR(COMPDATA.SystemData.VaporPressure)
                Else
                    'ONLY do this to clear the TEXT value if the form usage is not function mode. Functional mode does not allow changes to fluids.
                    If mvarFormUsageType <> FRMUSETYPEFUNC Then TXT_VaporPressure.Text = ""
                End If

                'Since the user defined fluid is defined, the user defined alias is defined to the unspecified fluid name
                Call AddNewAlias(.FluidName)

            End If

            ' A custom-database fluid with a tree node uses its alias, and the alias text box
            ' shows the alias looked up by the alias name.
            If TVW_ProjectFluids.Nodes.Count > 0 And .FluidType = FLUIDDBAFTSTANDARD Then
                'custom fluid name is alias
                Call SetAliasName(.FluidName, .FluidNameAlias)
                TXT_Alias.Text = GetAliasName(.FluidNameAlias)
            ' An unspecified fluid with a missing or "None" name or alias gets "User Specified"
            ' for that field. The alias text box then shows the alias looked up by the fluid name.
            ElseIf .FluidType = FLUIDDBUNSPECIFIED Then
                'Finite difference code can zero these out (LIS_FiniteDifference.vb).
                '  Make safe(r).
                If String.IsNullOrEmpty(.FluidName) Or .FluidName = "None" Then .FluidName = "User Specified"
                If String.IsNullOrEmpty(.FluidNameAlias) Or .FluidNameAlias = "None" Then .FluidNameAlias = "User Specified"
                Call SetAliasName(.FluidName, .FluidNameAlias)
                TXT_Alias.Text = GetAliasName(.FluidName)
            End If
        End With  'CurrentFluidObj

        ' load the environment information from the .OPS file
        Call LoadEnvironmentInfo()

        'Set the correct option buttons according to what is set in the system data file
        Call ClearOptions(FRM_Constant)
        ' For the transient XTS analysis type, any stored variation value of 2 or more is shown as
        ' constant properties.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And COMPDATA.SystemData.VariableProperties >= 2 Then
            'If est. steam mass xfer calc is on then HT or HTMultFluid method must not have been selectable
            OPT_PropertyVariation_Constant.Checked = True
        Else
            ' A stored value outside these four cases leaves the property variation options
            ' cleared by ClearOptions.
            Select Case COMPDATA.SystemData.VariableProperties
                Case VAR_CONST : OPT_PropertyVariation_Constant.Checked = True
                Case VAR_VARY : OPT_PropertyVariation_Variable.Checked = True
                Case VAR_HT : OPT_PropertyVariation_HT.Checked = True
                Case VAR_HTMULTIFLUID : OPT_PropertyVariation_HTMultFluid.Checked = True
            End Select
        End If

        ' ALL and MASSENERGY disable and uncheck constant density. NONE and every other value
        ' enable it and check it only when the stored flag is TriState.True, so False and
        ' UseDefault both show unchecked.
        Select Case CInt(Common.GetOption(FRM_Constant))
            Case CONSTANT_ALL, CONSTANT_MASSENERGY
                CHK_ConstantDensity.Enabled = False
                CHK_ConstantDensity.CheckState = CheckState.Unchecked
            Case CONSTANT_NONE
                CHK_ConstantDensity.Enabled = True
                If COMPDATA.SystemData.ConstantDensity = VB.TriState.True Then
                    CHK_ConstantDensity.CheckState = CheckState.Checked
                Else
                    CHK_ConstantDensity.CheckState = CheckState.Unchecked
                End If
            Case Else
                CHK_ConstantDensity.Enabled = True
                If COMPDATA.SystemData.ConstantDensity = VB.TriState.True Then
                    CHK_ConstantDensity.CheckState = CheckState.Checked
                Else
                    CHK_ConstantDensity.CheckState = CheckState.Unchecked
                End If
        End Select

        ' A fraction type other than mass or mole leaves both mixture fraction options unchanged.
        Select Case COMPDATA.SystemData.FractionUnitsType
            Case FRACTIONTYPE_MASS
                OPT_MixtureFraction_Mass.Checked = True
            Case FRACTIONTYPE_MOLE
                OPT_MixtureFraction_Mole.Checked = True
        End Select

        ' Accuracy values other than 1 or 2 check neither option.
        Select Case COMPDATA.SystemData.InterpolationAccuracy
            Case 1 ' High accuracy
                OPT_PropertyAccuracy_High.Checked = True
            Case 2 ' Standard accuracy
                OPT_PropertyAccuracy_Standard.Checked = True
        End Select

        ' Advanced slurries load the slurry model combo. An unknown stored model, where the lookup
        ' returns -1, is reset to Newtonian in both the data and the combo, with the same constant
        ' used as the model value and as the combo index.
        If COMPDATA.SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeAdvanved Then
            'Load slurry viscosity model from this system first as default model
            CMB_SlurryModel.SelectedIndex = CMB_SlurryModel.AFTListGetIndex(COMPDATA.SystemData.ViscosityData.ViscosityModel)
            If CMB_SlurryModel.SelectedIndex = -1 Then
                COMPDATA.SystemData.ViscosityData.ViscosityModel = VISC_MODEL_NEWTONIAN
                CMB_SlurryModel.SelectedIndex = VISC_MODEL_NEWTONIAN
            End If

            ' With Jalbelia features on, the general viscosity combo also shows the saved model.
            If EnableJalbeliaFeatures = True Then
                ' A negative lookup result falls back to the first item in the viscosity model
                ' list.
                Dim ViscModelSelection As Integer = CMB_ViscModel.AFTListGetIndex(COMPDATA.SystemData.ViscosityData.ViscosityModel)
                If ViscModelSelection < 0 Then
                    CMB_ViscModel.SelectedItem = CMB_ViscModel.AFTList(0)
                Else
                    CMB_ViscModel.SelectedItem = CMB_ViscModel.AFTList(ViscModelSelection)
                End If
            End If
        Else
            With COMPDATA.SystemData.ViscosityData
                ' A model not found in the viscosity model list shows the first item, but the
                ' stored model itself is left as it was.
                Dim ViscModelSelection As Integer = CMB_ViscModel.AFTListGetIndex(.ViscosityModel)
                If ViscModelSelection < 0 Then
                    CMB_ViscModel.SelectedItem = CMB_ViscModel.AFTList(0)
                Else
                    CMB_ViscModel.SelectedItem = CMB_ViscModel.AFTList(ViscModelSelection)
                End If

                ' The NSL constant calculation controls are made visible for every model in this
                ' branch, including Newtonian.
                OPT_NSLConstantCalculation_User.Visible = True
                OPT_NSLConstantCalculation_Rheological.Visible = True
                BTN_NSLConstantCalculation.Visible = True
                'Load viscosity output options
                Select Case .ViscosityModel
                    Case VISC_MODEL_NEWTONIAN
                    Case VISC_MODEL_SLURRY
                        Call LoadDuffyStockText(CMB_PulpModel)
                        ' ViscosityConstant(1) holds dryness and ViscosityConstant(2) holds the
                        ' correction factor. A negative factor selects automatic correction, and
                        ' zero or above shows the user value.
                        CMB_PulpModel.SelectedIndex = .PulpType
                        TXT_Dryness.Text = ToSTR(.ViscosityConstant(1))
                        If .ViscosityConstant(2) < 0 Then
                            ' Each correction handler is called directly before its option is
                            ' checked, so the handler's control setup runs even if the option was
                            ' already checked.
                            Call OPT_CorrectionFactor_Automatic_CheckedChanged(OPT_CorrectionFactor_Automatic, New System.EventArgs())
                            OPT_CorrectionFactor_Automatic.Checked = True
                        Else
                            Call OPT_CorrectionFactor_User_CheckedChanged(OPT_CorrectionFactor_User, New System.EventArgs())
                            OPT_CorrectionFactor_User.Checked = True
                            TXT_Correction.Text = ToSTR(.ViscosityConstant(2))
                        End If
                    Case VISC_MODEL_BECHINGHAM
                        Call LoadBHStockTextIntoCombo(CMB_PulpModel)
                        ' The Bingham model loads its own stock list into the pulp combo and shows
                        ' dryness only, with no correction factor.
                        CMB_PulpModel.SelectedIndex = .PulpType
                        TXT_Dryness.Text = ToSTR(.ViscosityConstant(1))
                    Case VISC_MODEL_ELLIS
                        Call ClearOptions(FRM_NSLConstantCalculation)
                        ' Any rheology data marker other than none selects rheological calculation
                        ' of the NSL constants. Otherwise user entry is selected.
                        If .NSLDataUsed <> dNSLRheology_None Then
                            OPT_NSLConstantCalculation_Rheological.Checked = True
                        Else
                            OPT_NSLConstantCalculation_User.Checked = True
                        End If
                        ' The Ellis model also sets the local curve type to power law. The
                        ' exponent is shown only when it is positive and the last Status is true.
                        LocalNSLCurveType = VISC_MODEL_NSLPOWER
                        If UnitsExist(.ViscosityConstantUnits(NSL_POWER_COEFFICIENT)) Then
                            Status = CompData.Change_ComboBox_ListIndex(CMB_ViscModelUnits_K, .ViscosityConstantUnits(NSL_POWER_COEFFICIENT))
                            If Status Then
                                TXT_ViscModelValue_K.Text = ToSTR(.ViscosityConstant(NSL_POWER_COEFFICIENT))
                            End If
                        End If
                        If .ViscosityConstant(NSL_POWER_EXPONENT) > 0 Then
                            If Status Then
                                TXT_ViscModelValue_n.Text = ToSTR(.ViscosityConstant(NSL_POWER_EXPONENT))
                            End If
                        End If
                        ' The form-level rheological data is filled from the system's NSL data
                        ' through CopyMeFrom, and the three NSL constants are mirrored into form
                        ' fields.
                        mvarLocalRheologicalData.CopyMeFrom(.NSLData)
                        LocalNSLConstant0 = .NSLConstant0
                        LocalNSLConstant1 = .NSLConstant1
                        LocalNSLSlope = .NSLSlopeConstant

                    Case VISC_MODEL_NSLPOWER
                        Call ClearOptions(FRM_NSLConstantCalculation)
                        If .NSLDataUsed <> dNSLRheology_None Then
                            OPT_NSLConstantCalculation_Rheological.Checked = True
                        Else
                            OPT_NSLConstantCalculation_User.Checked = True
                        End If
                        ' The power-law model shows the coefficient and the exponent only when
                        ' each one's stored units exist and are accepted by its units combo.
                        LocalNSLCurveType = VISC_MODEL_NSLPOWER
                        If UnitsExist(.ViscosityConstantUnits(NSL_POWER_COEFFICIENT)) Then
                            Status = CompData.Change_ComboBox_ListIndex(CMB_ViscModelUnits_K, .ViscosityConstantUnits(NSL_POWER_COEFFICIENT))
                            If Status Then
                                TXT_ViscModelValue_K.Text = ToSTR(.ViscosityConstant(NSL_POWER_COEFFICIENT))
                            End If
                        End If
                        If UnitsExist(.ViscosityConstantUnits(NSL_POWER_EXPONENT)) Then
                            Status = CompData.Change_ComboBox_ListIndex(CMB_ViscModelUnits_n, .ViscosityConstantUnits(NSL_POWER_EXPONENT))
                            If Status Then
                                TXT_ViscModelValue_n.Text = ToSTR(.ViscosityConstant(NSL_POWER_EXPONENT))
                            End If
                        End If
                        ' As in the Ellis case, the form-level rheological data and the NSL
                        ' constants are taken from the system's viscosity data.
                        mvarLocalRheologicalData.CopyMeFrom(.NSLData)
                        LocalNSLConstant0 = .NSLConstant0
                        LocalNSLConstant1 = .NSLConstant1
                        LocalNSLSlope = .NSLSlopeConstant
                    ' The table and combined models need no extra controls filled here.
                    Case VISC_MODEL_NSLTABLE
                    Case VISC_MODEL_COMBINED
                End Select
            End With 'COMPDATA.SystemData.ViscosityData
        End If

        'Load ATK Data
        Call LoadATKFInfo()

        ' Cleared only at the end of the full path. The simple-slurry return above exits before
        ' reaching this step.
        LoadFlag = False

    End Sub

#End Region

End Class
