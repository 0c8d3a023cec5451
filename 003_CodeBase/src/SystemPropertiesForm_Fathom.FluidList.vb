' Keeps the fluid part of the system properties form in step with the user's choices.
' CMB_ViscModel_SelectedIndexChanged resets the viscosity-related panels, then shows only those
' that the selected model needs. LoadFluidsIntoList fills a ListView from one fluid source: custom
' fluids, Tornevia fluids, Bayer liquors, or the RefProp list. Each row gets a Tag that
' BTN_Add_Click later uses as the key of the project-tree node. BTN_Add_Click adds the selected
' row to TVW_ProjectFluids and treats Nodes(0) as the one project fluid. It then prepares
' CurrentFluidObj, the temperature units and range, and the focus. Option Compare Text makes every
' "=" between strings in this file case-insensitive, so fluid names that differ only in case count
' as the same fluid.
Option Compare Text
Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet.Menu
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraSpreadsheet.Forms
Imports DevExpress.XtraSpreadsheet.Import.Html
Imports DevExpress.XtraSpreadsheet.Import.Txt
Imports DevExpress.XtraSpreadsheet.Commands.Internal
Imports DevExpress.XtraSpreadsheet.Forms.Design
Imports DevExpress.Spreadsheet.Functions
Imports DevExpress.Office.History

Partial Friend Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out the viscosity-model controls in two passes: a shared reset first, then a Select
    ''' Case on the model value. A control that a case does not mention keeps its reset state. For
    ''' example, BTN_NSLConstantCalculation is disabled by the reset and no case enables it again.
    ''' </summary>
    Private Sub CMB_ViscModel_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_ViscModel.SelectedIndexChanged
        Dim viscmodel As Integer
        Dim DefaultBackColor As System.Drawing.Color
        Dim BackgroundColorForItemsWithOverrides As System.Drawing.Color

        ' The error trap is set only in EXE_Mode; any other run stops on the first error.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' While DoNotChangeSelection is set the handler returns before touching any control, so
        ' other code can change the combo without the panels being laid out again.
        If DoNotChangeSelection Then
            Exit Sub
        End If

        ' The normal colour is read from TXT_Dryness before any case repaints it. When
        ' highlighting is off, the "override" colour is this same colour, so the BackColor
        ' assignments below change nothing.
        DefaultBackColor = TXT_Dryness.BackColor
        ' CInt turns the Highlight setting into a number, and any nonzero value selects the
        ' highlight colour.
        If CInt(COMPDATA.ParameterData.Highlight) Then
            BackgroundColorForItemsWithOverrides = GetHighlightColor()
        Else
            BackgroundColorForItemsWithOverrides = DefaultBackColor
        End If


        With CMB_ViscModel
            ' With no selection, the first AFTList item is selected, so viscmodel always comes
            ' from an item and never from Nothing.
            If .SelectedItem Is Nothing Then
                .SelectedItem = .AFTList.Item(0)
            End If
            ' Option Strict Off lets .value be resolved at run time on the selected item before
            ' CInt converts it.
            viscmodel = CInt(CMB_ViscModel.SelectedItem.value)
        End With

        'Initialize borders
        FRM_PulpStock.BorderStyle = System.Windows.Forms.BorderStyle.None
        ' The borders are cleared on both frames on every call, and no case sets them again.
        FRM_Nonnewtonian.BorderStyle = System.Windows.Forms.BorderStyle.None

        'Unload images
        IMG_PowerLaw.Visible = False
        ' Both model images are hidden here, so only case 3 or case 4 can show one of them, and
        ' only one at a time.
        IMG_Bingham.Visible = False

        'Hide all the possible extra labels, empty buttons, etc.
        LBL_VaporPressure.Visible = False
        ' The vapour-pressure row, the Optional label, the plastic-viscosity label and the
        ' scaled-data button start hidden. Only the cases that need them turn them back on.
        TXT_VaporPressure.Visible = False
        CMB_VaporPressureUnits.Visible = False
        LBL_Optional.Visible = False
        LBL_PlasticViscosity.Visible = False
        BTN_EnterScaledData.Visible = False

        ' The Rheological option is disabled for every model, and only cases 3 and 4 enable it
        ' again.
        OPT_NSLConstantCalculation_Rheological.Enabled = False
        BTN_NSLConstantCalculation.Enabled = False

        ' Only the fluid-model usage can show the fittings and K panels; data correlation hides
        ' both whatever the model is.
        If mvarFormUsageType = FormUsage.eFluidModel Then
            ' Below complexity level 100 the NSL frame is made visible here. Cases 3 and 4 leave
            ' it showing, and every other case hides it again.
            If ComplexityLevel < 100 Then
                FRM_NSLFittings.Visible = True
                FRM_KNonNewtonian.Visible = True
                FRM_NSLConstantCalculation.Visible = True
                ' FRM_Nonnewtonian is placed just right of the NSL frame. For example, a Left of
                ' 10 and a Width of 200 put it at 210.
                FRM_Nonnewtonian.Left = FRM_NSLConstantCalculation.Left + FRM_NSLConstantCalculation.Width
                ' If no fittings option is checked, EqLen becomes the default, so the group never
                ' ends with nothing selected.
                If (OPT_Fittings_EqLen.Checked = False) And (OPT_Fittings_FrictionRatio.Checked = False) And (OPT_Fittings_None.Checked = False) Then
                    OPT_Fittings_EqLen.Checked = True
                End If
            End If
        Else  'Data Correlation
            FRM_NSLFittings.Visible = False
            FRM_KNonNewtonian.Visible = False
        End If

        Select Case viscmodel

            ' Models 0, 5 and 7 share one layout: no pulp, NSL or non-Newtonian frames, with the
            ' vapour-pressure row shown.
            Case 0, 5, 7
                FRM_PulpStock.Visible = False
                FRM_NSLConstantCalculation.Visible = False

                FRM_Nonnewtonian.Visible = False

                LBL_VaporPressure.Visible = True
                TXT_VaporPressure.Visible = True
                CMB_VaporPressureUnits.Visible = True
                ' The Optional label appears for these models unless the form's fluid type is
                ' Bayer liquor.
                If GetFluidTypeFromForm() <> FluidType.eBayerLiquor Then LBL_Optional.Visible = True

                OPT_NSLConstantCalculation_User.Checked = True
                ' A checked FrictionRatio option is moved to EqLen before FrictionRatio is
                ' disabled, so a disabled option is never left selected.
                If OPT_Fittings_FrictionRatio.Checked = True Then
                    OPT_Fittings_EqLen.Checked = True
                End If
                OPT_Fittings_FrictionRatio.Enabled = False

            Case 1 'Pulp Stock
                ' The pulp-stock models are the only ones that set FRM_Correction: case 1 shows it
                ' and case 2 hides it. Other cases leave it as it was.
                FRM_PulpStock.Visible = True
                FRM_Correction.Visible = True

                FRM_NSLConstantCalculation.Visible = False
                FRM_Nonnewtonian.Visible = False

                If mvarFormUsageType = FormUsage.eFluidModel Then
                    FRM_KNonNewtonian.Visible = True
                End If

                'Load the Pulp Combo box with the options based on the system UnitType
                LoadDuffyStockText(CMB_PulpModel)


                ' The Automatic correction factor is checked each time this model is chosen, which
                ' replaces any earlier choice.
                OPT_CorrectionFactor_Automatic.Checked = True

                'TXT_Dryness
                TXT_Dryness.BackColor = BackgroundColorForItemsWithOverrides
                ' Focus moves only to a control that is both enabled and visible; Focus on any
                ' other control would not take effect.
                If TXT_Dryness.Enabled And TXT_Dryness.Visible Then
                    TXT_Dryness.Focus()
                End If
                OPT_NSLConstantCalculation_User.Checked = True
                OPT_Fittings_FrictionRatio.Enabled = True

            Case 2 'Burke-Humphries Stock
                ' Burke-Humphries uses the same pulp frame as case 1, but without the correction
                ' frame, and it loads its own combo text.
                FRM_PulpStock.Visible = True
                FRM_NSLConstantCalculation.Visible = False
                FRM_Correction.Visible = False
                FRM_Nonnewtonian.Visible = False

                If mvarFormUsageType = FormUsage.eFluidModel Then
                    FRM_KNonNewtonian.Visible = True
                End If

                'Load the Pulp Combo box with the options based on the
                'system UnitType

                LoadBHStockTextIntoCombo(CMB_PulpModel)

                'TXT_Dryness
                TXT_Dryness.BackColor = BackgroundColorForItemsWithOverrides
                If TXT_Dryness.Enabled And TXT_Dryness.Visible Then
                    TXT_Dryness.Focus()
                End If
                OPT_NSLConstantCalculation_User.Checked = True
                OPT_Fittings_FrictionRatio.Enabled = True

            ' The power-law and Bingham cases share the K and n fields. Only the label text, the
            ' units combos and the image differ.
            Case 3 'Non-Newtonian Power Law
                FRM_PulpStock.Visible = False
                FRM_Nonnewtonian.Visible = True
                IMG_PowerLaw.Visible = True
                If mvarFormUsageType = FormUsage.eFluidModel Then
                    FRM_KNonNewtonian.Visible = True
                End If

                BTN_EnterScaledData.Visible = False 'Optional

                LBL_ViscModelValue_K.Text = "&K:"
                LBL_ViscModelValue_n.Text = "&n:"
                Load_Viscosity_Units(CMB_ViscModelUnits_K)

                ' An empty BindStart/BindEnd pair clears the n units combo before it is hidden, so
                ' no units left from the Bingham case stay in it.
                CMB_ViscModelUnits_n.BindStart()
                CMB_ViscModelUnits_n.BindEnd()
                CMB_ViscModelUnits_n.Visible = False

                ' Both model inputs are repainted with the override colour whenever a
                ' non-Newtonian model is chosen.
                TXT_ViscModelValue_K.BackColor = BackgroundColorForItemsWithOverrides
                TXT_ViscModelValue_n.BackColor = BackgroundColorForItemsWithOverrides


                LBL_VaporPressure.Visible = True
                TXT_VaporPressure.Visible = True
                CMB_VaporPressureUnits.Visible = True
                LBL_Optional.Visible = True

                OPT_Fittings_FrictionRatio.Enabled = True
                OPT_NSLConstantCalculation_User.Enabled = True
                OPT_NSLConstantCalculation_Rheological.Enabled = True
                ' The NSL option is restored from GetOption, which is given -1 as its second
                ' argument. A result of -1 or 0 selects User, and 1 selects Rheological. For 0 and
                ' 1, ClearOptions runs first so only one option ends up checked. Any other result
                ' leaves the options as they are.
                Select Case GetOption(FRM_NSLConstantCalculation, -1)
                    Case -1
                        OPT_NSLConstantCalculation_User.Checked = True
                    Case 0
                        ClearOptions(FRM_NSLConstantCalculation)
                        OPT_NSLConstantCalculation_User.Checked = True
                    Case 1
                        ClearOptions(FRM_NSLConstantCalculation)
                        OPT_NSLConstantCalculation_Rheological.Checked = True
                End Select

                'TXT_ViscModelValue_K
                With TXT_ViscModelValue_K
                    If .Enabled And .Visible Then
                        .Focus()
                    End If
                End With

            ' Bingham reuses the K and n fields for the coefficient of rigidity and the yield
            ' stress. Unlike the power-law case, n gets a visible units combo.
            Case 4 'Bingham Plastic with Yield Stress

                FRM_PulpStock.Visible = False
                FRM_Nonnewtonian.Visible = True
                IMG_Bingham.Visible = True
                LBL_ViscModelValue_K.Visible = True
                If mvarFormUsageType = FormUsage.eFluidModel Then
                    FRM_KNonNewtonian.Visible = True
                End If

                BTN_EnterScaledData.Visible = False 'Optional
                ' The ampersand in the label text makes "i" the label's access key.
                LBL_ViscModelValue_K.Text = "Coeff&icient of Rigidity (Rc):"
                LBL_ViscModelValue_n.Text = "Yield Stress (Sy):"
                Load_Viscosity_Units(CMB_ViscModelUnits_K)
                ' Yield stress is entered in absolute-pressure units, so the n combo gets the
                ' pressure unit list instead of the viscosity list.
                Load_PressureAbsolute_Units(CMB_ViscModelUnits_n)
                CMB_ViscModelUnits_n.Visible = True
                TXT_ViscModelValue_K.BackColor = BackgroundColorForItemsWithOverrides
                TXT_ViscModelValue_n.BackColor = BackgroundColorForItemsWithOverrides
                LBL_VaporPressure.Visible = True
                TXT_VaporPressure.Visible = True
                CMB_VaporPressureUnits.Visible = True
                LBL_Optional.Visible = True
                LBL_PlasticViscosity.Visible = True

                OPT_Fittings_FrictionRatio.Enabled = True
                OPT_NSLConstantCalculation_User.Enabled = True
                OPT_NSLConstantCalculation_Rheological.Enabled = True
                Select Case GetOption(FRM_NSLConstantCalculation, -1)
                    Case -1
                        OPT_NSLConstantCalculation_User.Checked = True
                    Case 0
                        ClearOptions(FRM_NSLConstantCalculation)
                        OPT_NSLConstantCalculation_User.Checked = True
                    Case 1
                        ClearOptions(FRM_NSLConstantCalculation)
                        OPT_NSLConstantCalculation_Rheological.Checked = True
                End Select

                'TXT_ViscModelValue_K
                With TXT_ViscModelValue_K
                    If .Enabled And .Visible Then
                        .Focus()
                    End If
                End With

            ' Case 6 hides all three model frames and shows only the scaled-data button with the
            ' vapour-pressure row.
            Case 6
                FRM_NSLConstantCalculation.Visible = False
                FRM_Nonnewtonian.Visible = False
                FRM_PulpStock.Visible = False

                If mvarFormUsageType = FormUsage.eFluidModel Then
                    FRM_KNonNewtonian.Visible = True
                End If

                LBL_VaporPressure.Visible = True
                TXT_VaporPressure.Visible = True
                CMB_VaporPressureUnits.Visible = True
                LBL_Optional.Visible = True

                OPT_Fittings_FrictionRatio.Enabled = True

                BTN_EnterScaledData.Visible = True
                ' The button is placed 10 units below the top of the hidden non-Newtonian frame,
                ' so it shows up in the area that frame would take.
                BTN_EnterScaledData.Top = FRM_Nonnewtonian.Top + 10
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds LocalListView from the source chosen by DBType, then selects a default row and
    ''' moves focus to the list. Each branch sets its own columns, except the User Specified branch,
    ''' which keeps the existing columns. The Tag given to each row becomes the node key when
    ''' BTN_Add_Click copies the row into the project tree.
    ''' </summary>
    Private Sub LoadFluidsIntoList(ByVal DBType As Integer, ByRef LocalListView As ListView, Optional ByRef LoadLDB As Boolean = True)
        ' On Error Resume Next is used only in EXE_Mode. There, a failing statement is skipped and
        ' the list can end up partly filled.
        If EXE_Mode Then
            On Error Resume Next  'Failsafe setting.
        End If

        Dim FluidItem As ListViewItem
        Dim i, RowCount As Integer
        Dim Id As Long
        Dim synonym1, formula, [structure] As String
        Dim cFluidObj As CFluid
        Dim fluid As KeyValuePair(Of Long, RefProp.RefPropFluidData)
        Dim fluidData As RefProp.RefPropFluidData
        ' The wait cursor and BeginUpdate last until the end of the method, where EndUpdate and
        ' the default cursor are restored.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        LocalListView.BeginUpdate()
        'First, clear the old listbox items.
        LocalListView.Items.Clear()

        Select Case DBType
            ' The list gets one fixed row whose Tag is "n1".
            Case FluidDatabaseType.eDatabaseType_UserSpecified 'User Specified Fluid...can only occur with Project list.
                FluidItem = New ListViewItem
                FluidItem.Text = "User Specified"
                FluidItem.Tag = "n1"
                LocalListView.Items.Add(FluidItem)

            ' The custom list has a single Name column that is 30 units narrower than the list.
            Case FluidDatabaseType.eDatabaseType_Custom 'Custom Fluids
                LocalListView.Columns.Clear()
                If FormDisplayMode = formmodeEnum.formmodeNormal Then
                    LocalListView.Columns.Add("Name", LocalListView.Width - 30)
                Else
                    LocalListView.Columns.Add("Name", LocalListView.Width - 30)

                End If

                ' Custom fluids are numbered from 1 to NumCustomFluids. When the count is 0 the
                ' loop does not run and the list stays empty.
                For i = 1 To COMPDATA.NumCustomFluids
                    cFluidObj = COMPDATA.CustomFluidObj(i)
                    ' Only user-defined custom fluids are listed here; Bayer liquors come from the
                    ' same collection in their own branch.
                    If cFluidObj.FluidType = FluidType.eUserDefined Then
                        FluidItem = New ListViewItem
                        FluidItem.Text = cFluidObj.FluidName
                        FluidItem.Tag = cFluidObj.DBSourceNum
                        ' The Tag that is kept is "n" plus the row count before the add, so the
                        ' first listed fluid gets "n0" and the third gets "n2". Sort then moves
                        ' rows, but each row keeps its Tag.
                        FluidItem.Tag = "n" & ToSTR(LocalListView.Items.Count)
                        LocalListView.Items.Add(FluidItem)
                    End If

                    cFluidObj = Nothing
                Next i
                LocalListView.Sort()

            Case FluidDatabaseType.eDatabaseType_BuiltInTornevia, FluidDatabaseType.eDatabaseType_Tornevia 'Tornevia Fluids
                ' The list stays hidden while the Tornevia rows are added.
                LocalListView.Visible = False
                'Add the columns
                LocalListView.Columns.Clear()
                ' The five columns match the five values each Tornevia row supplies: the name and
                ' four subitems.
                LocalListView.Columns.Add("Name")
                LocalListView.Columns.Add("Synonym #1")
                LocalListView.Columns.Add("Synonym #2")
                LocalListView.Columns.Add("Formula")
                LocalListView.Columns.Add("Structure")

                ' The Tornevia rows are built only when TorneviaStatus is 1. Any other status
                ' gives a single placeholder row.
                If TorneviaStatus = 1 Then
                    ' Tornevia fluids are read from disk only the first time, while none are
                    ' loaded.
                    If NumTorneviaFluids = 0 Then LoadTorneviaFluidsFromDisk()
                    RowCount = 0
                    For i = 1 To NumTorneviaFluids

                        ' Slots with an empty or Nothing name are skipped, so gaps in the Tornevia
                        ' array never become rows.
                        If String.IsNullOrEmpty(TorneviaFluid(i).Name) = False Then
                            ' With LoadLDB True every slot is listed. With LoadLDB False, slots
                            ' 601 through 755 are skipped; for example slot 600 is kept and slot
                            ' 601 is dropped.
                            If LoadLDB Or (Not LoadLDB And (i <= 600 Or i > 755)) Then


                                RowCount += 1
                                FluidItem = New ListViewItem

                                With FluidItem
                                    .Text = TorneviaFluid(i).Name
                                    ' The row's Name and Tag are both MixKey(0, 0) followed by the
                                    ' array index. Name lets the ListView find the row by key, and
                                    ' Tag is the key that BTN_Add_Click checks for duplicates.
                                    .Name = MixKey(0, 0) + ToSTR(i)
                                    .Tag = MixKey(0, 0) + ToSTR(i)
                                    .SubItems.Add(TorneviaFluid(i).Synonym1)
                                    .SubItems.Add(TorneviaFluid(i).Synonym2)
                                    .SubItems.Add(TorneviaFluid(i).Formula)
                                    .SubItems.Add(TorneviaFluid(i).FluidStructure)

                                    ' In the two approved-fluid demo modes, approved fluids get
                                    ' image 1 and a leading space on their text. Other modes leave
                                    ' every row plain.
                                    If DemoType = DemoTypeEnum.IncludeApprovedFluidsAndProjects Or _
                                       DemoType = DemoTypeEnum.IncludeOnlyApprovedFluids Then
                                        If IsTorneviaDemoFluid(TorneviaFluid(i).Name) Then
                                            FluidItem.ImageIndex = 1
                                            .Text = " " & .Text
                                        End If
                                    End If

                                    LocalListView.Items.Add(FluidItem)
                                End With
                            End If
                        End If
                    Next i
                Else
                    'No Tornevia Fluids installed
                    FluidItem = New ListViewItem
                    ' The placeholder row has no Tag, unlike the fluid rows.
                    FluidItem.Text = "No Tornevia Fluids Available"
                    LocalListView.Items.Add(FluidItem)
                End If

                ' The list is shown again whatever the Tornevia status was, so the placeholder row
                ' is visible too.
                LocalListView.Visible = True

            Case FluidDatabaseType.eDatabaseType_BayerLiquor
                'Only called when tab is onscreen
                LocalListView.Columns.Clear()
                ' The Bayer list has one Name column and no sort, so the user-specified entry
                ' stays first.
                LocalListView.Columns.Add("Name")
                'The first item is always user specified Bayer
                FluidItem = New ListViewItem
                ' The fixed first row keeps the Tag "n0". BTN_Add_Click uses that Tag to recognise
                ' the user-specified Bayer liquor.
                FluidItem.Text = "(User Specified Bayer Liquor)"
                FluidItem.Tag = 0
                FluidItem.Tag = "n0"
                LocalListView.Items.Add(FluidItem)

                ' The loop goes over the same custom-fluid collection as the custom branch but
                ' keeps only Bayer liquors.
                For i = 1 To COMPDATA.NumCustomFluids
                    cFluidObj = COMPDATA.CustomFluidObj(i)
                    If cFluidObj.FluidType = FluidType.eBayerLiquor Then
                        FluidItem = New ListViewItem
                        FluidItem.Text = cFluidObj.FluidName
                        FluidItem.Tag = cFluidObj.DBSourceNum
                        ' Because "n0" is already taken, the first stored Bayer liquor gets "n1",
                        ' the next "n2", and so on.
                        FluidItem.Tag = "n" & ToSTR(LocalListView.Items.Count)
                        LocalListView.Items.Add(FluidItem)
                    End If

                    cFluidObj = Nothing

                Next i

            ' RefProp and SimFluid share one branch, and both read RefProp.GetFluidDataList.
            Case FluidDatabaseType.eDatabaseType_RefProp,  'RefProp
                 FluidDatabaseType.eDatabaseType_SimFluid ' Sim Fluid
                'Add the columns
                LocalListView.Columns.Clear()
                LocalListView.Columns.Add("Name")
                LocalListView.Columns.Add("Synonym #1")
                LocalListView.Columns.Add("Synonym #2")
                LocalListView.Columns.Add("Formula")
                LocalListView.Columns.Add("Structure")

                ' Each entry of the list pairs a numeric Id with its fluid data; the Id becomes
                ' part of the row key.
                For Each fluid In RefProp.GetFluidDataList
                    Id = fluid.Key
                    fluidData = fluid.Value
                    [structure] = fluidData.FluidStructure
                    formula = fluidData.ChemicalFormula
                    synonym1 = fluidData.Synonym
                    FluidItem = New ListViewItem
                    With FluidItem
                        .Text = fluidData.ShortName
                        ' The key is MixKey(0, 0) joined to the RefProp Id instead of to an array
                        ' index.
                        .Name = MixKey(0, 0) & ToSTR(Id)
                        .Tag = MixKey(0, 0) & ToSTR(Id)
                        ' The "Synonym #1" column shows the full name, and the entry's synonym
                        ' goes under "Synonym #2".
                        .SubItems.Add(fluidData.FullName) 'Synonym
                        .SubItems.Add(synonym1)
                        .SubItems.Add(formula)
                        .SubItems.Add([structure])
                    End With
                    LocalListView.Items.Add(FluidItem)

                Next
                ' The RefProp and SimFluid rows are sorted, so the default row chosen below is
                ' picked after sorting.
                LocalListView.Sort()
        End Select

        ' Columns are sized to their content after all rows are in, so they fit the longest entry.
        LocalListView.AutoResizeColumns(System.Windows.Forms.ColumnHeaderAutoResizeStyle.ColumnContent)
        LocalListView.EndUpdate()
        ' A default row is selected only when the list has at least one row.
        If LocalListView.Items.Count > 0 Then
            Select Case DBType
                ' RefProp selects the row that FindItemWithText finds for "water" and scrolls it
                ' into view. SimFluid, like every other source, selects the first row.
                Case FluidDatabaseType.eDatabaseType_RefProp  'RefProp - Water as the sample fluid
                    LocalListView.Items.Item(CInt(LocalListView.FindItemWithText("water").Index)).Selected = True
                    LocalListView.Items.Item(CInt(LocalListView.FindItemWithText("water").Index)).EnsureVisible()


                Case Else
                    LocalListView.Items.Item(0).Selected = True
            End Select
        End If
        With LocalListView
            If .Enabled And .Visible Then
                .Focus()
            End If
        End With
        ' The default cursor returns only at the end, so the wait cursor covers the focus change
        ' as well.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies the selected available fluid into TVW_ProjectFluids. Nodes(0) is handled as the one
    ''' project fluid: re-adding the same fluid does nothing, and a different one replaces it only
    ''' after the user agrees. The method then prepares the fluid data, units, temperature limits
    ''' and focus, and runs the node-click handler. Any exception is caught and shown in a message.
    ''' </summary>
    Private Sub BTN_Add_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Add.Click
        Dim SelectedFluidType As Integer
        Dim shortName As String
        Dim Response As System.Windows.Forms.DialogResult
        Dim ErrorCode As Integer
        Dim ErrMsg As String
        Dim fluidNode As TreeNode
        Dim defVal As Boolean

        Try
            ' TorneviaInitializedFlag is cleared before anything else, so it is false even when
            ' the method returns early.
            TorneviaInitializedFlag = False

            ' With no row selected the click does nothing.
            If LVW_AvailableFluids.SelectedItems.Count = 0 Then Exit Sub
            ' The form's current fluid type picks the branch, and it also decides the data setup
            ' and the focus after the Select.
            SelectedFluidType = GetFluidTypeFromForm()
            Select Case SelectedFluidType
                Case FluidDatabaseType.eDatabaseType_Custom 'Custom Fluid
                    If TVW_ProjectFluids.Nodes.Count > 0 Then
                        ' With Option Compare Text this name check ignores case, so "Water" and
                        ' "water" count as the same fluid and the method returns.
                        If LVW_AvailableFluids.SelectedItems(0).Text = TVW_ProjectFluids.Nodes(0).Text Then
                            Exit Sub
                        Else
                            ErrMsg = "If you add the fluid '" & LVW_AvailableFluids.SelectedItems(0).Text & "' you must first remove the previous fluid '" & TVW_ProjectFluids.Nodes(0).Text & "'. Would you like '" & TVW_ProjectFluids.Nodes(0).Text & "' removed?"
                            ' The question defaults to No (Button2), so pressing Enter keeps the
                            ' existing project fluid.
                            Response = ShowMessage(ErrMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button2, Nothing)
                            If Response = System.Windows.Forms.DialogResult.No Then
                                Exit Sub
                            Else
                                'Remove the previous item
                                RemoveFluid()
                            End If
                        End If
                    End If

                    ' The tree node is created from the row's Tag and Text, and the row is then
                    ' deselected.
                    fluidNode = AddNodeToTreeView(Me.TVW_ProjectFluids, "", LVW_AvailableFluids.SelectedItems(0).Tag, LVW_AvailableFluids.SelectedItems(0).Text, -1, Nothing)
                    LVW_AvailableFluids.SelectedItems(0).Selected = False
                    ' The extra parentheses pass a copy of the node text, so AddNewAlias cannot
                    ' change the node text even if it takes its argument ByRef.
                    AddNewAlias((fluidNode.Text))


                Case FluidDatabaseType.eDatabaseType_BuiltInTornevia 'Tornevia
                    ' Err.Clear resets the VB Err object. Errors in this Try block still go to the
                    ' Catch.
                    Err.Clear()

                    If DemoType = DemoTypeEnum.IncludeApprovedFluidsAndProjects Or
                       DemoType = DemoTypeEnum.IncludeOnlyApprovedFluids Then
                        If IsTorneviaDemoFluid(LVW_AvailableFluids.SelectedItems(0).Text) = False Then
                            ' In these demo modes only approved Tornevia fluids can be added,
                            ' and the message lists them.
                            ErrMsg = "Demo Options 1 or 3 only accept the following Tornevia fluids:" & vbNewLine & vbNewLine
                            ErrMsg = ErrMsg & DemoTorneviaFluidList()
                            ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
                            Exit Sub
                        End If
                    End If

                    ' The same replace-or-keep check as the custom branch, applied to Tornevia
                    ' fluids that pass the demo filter.
                    If TVW_ProjectFluids.Nodes.Count > 0 Then
                        If LVW_AvailableFluids.SelectedItems(0).Text = TVW_ProjectFluids.Nodes(0).Text Then
                            Exit Sub
                        Else
                            ErrMsg = "If you add the fluid '" & LVW_AvailableFluids.SelectedItems(0).Text & "' you must first remove the previous fluid '" & TVW_ProjectFluids.Nodes(0).Text & "'. Would you like '" & TVW_ProjectFluids.Nodes(0).Text & "' removed?"
                            Response = ShowMessage(ErrMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button2, Nothing)
                            If Response = System.Windows.Forms.DialogResult.No Then
                                Exit Sub
                            Else
                                'Remove the previous item
                                RemoveFluid()
                            End If
                        End If
                    End If
                    ' This duplicate check uses the row Tag as the node key. It catches a fluid
                    ' that is still in the tree after the Nodes(0) check, and no node is added in
                    ' that case.
                    If TVW_ProjectFluids.Nodes.ContainsKey(LVW_AvailableFluids.SelectedItems(0).Tag) Then

                        ErrMsg = "This fluid has already been added to the project."
                        ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)

                    Else
                        ' Unlike the custom and Bayer branches, the new node here is selected and
                        ' scrolled into view.
                        fluidNode = AddNodeToTreeView(Me.TVW_ProjectFluids, "", LVW_AvailableFluids.SelectedItems(0).Tag, LVW_AvailableFluids.SelectedItems(0).Text, -1, Nothing)
                        Me.TVW_ProjectFluids.SelectedNode = fluidNode
                        fluidNode.EnsureVisible()
                        AddNewAlias((fluidNode.Text))
                    End If

                Case FluidDatabaseType.eDatabaseType_BayerLiquor
                    ' For Bayer liquors the Tag check means the user-specified row "n0" matches
                    ' only another "n0" node, even if the node text has been changed.
                    If TVW_ProjectFluids.Nodes.Count > 0 Then
                        ' Bayer entries are compared by Tag, not Text. Custom, Tornevia and
                        ' RefProp entries are compared by Text.
                        If LVW_AvailableFluids.SelectedItems(0).Tag = TVW_ProjectFluids.Nodes(0).Tag Then
                            Exit Sub
                        Else
                            ErrMsg = "If you add the fluid '" & LVW_AvailableFluids.SelectedItems(0).Text & "' you must first remove the previous fluid '" & TVW_ProjectFluids.Nodes(0).Text & "'. Would you like '" & TVW_ProjectFluids.Nodes(0).Text & "' removed?"
                            Response = ShowMessage(ErrMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button2, Nothing)
                            If Response = System.Windows.Forms.DialogResult.No Then
                                Exit Sub
                            Else
                                'Remove the previous item
                                RemoveFluid()
                            End If
                        End If
                    End If
                    ' The Bayer branch adds the node without a duplicate-key check or an alias.
                    fluidNode = AddNodeToTreeView(Me.TVW_ProjectFluids, "", LVW_AvailableFluids.SelectedItems(0).Tag, LVW_AvailableFluids.SelectedItems(0).Text, -1, Nothing)
                    LVW_AvailableFluids.SelectedItems(0).Selected = False

                ' RefProp follows the same steps as the Tornevia branch but has no demo filter.
                Case FluidDatabaseType.eDatabaseType_RefProp  'RefProp is Always fluid name
                    Err.Clear()
                    If TVW_ProjectFluids.Nodes.Count > 0 Then
                        If LVW_AvailableFluids.SelectedItems(0).Text = TVW_ProjectFluids.Nodes(0).Text Then
                            Exit Sub
                        Else
                            ErrMsg = "If you add the fluid '" & LVW_AvailableFluids.SelectedItems(0).Text & "' you must first remove the previous fluid '" & TVW_ProjectFluids.Nodes(0).Text & "'. Would you like '" & TVW_ProjectFluids.Nodes(0).Text & "' removed?"
                            Response = ShowMessage(ErrMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button2, Nothing)
                            If Response = System.Windows.Forms.DialogResult.No Then
                                Exit Sub
                            Else
                                'Remove the previous item
                                RemoveFluid()
                            End If
                        End If
                    End If

                    ' The key comes from MixKey(0, 0) and the RefProp Id, so the same Id always
                    ' gives the same key.
                    If TVW_ProjectFluids.Nodes.ContainsKey(LVW_AvailableFluids.SelectedItems(0).Tag) Then
                        ErrMsg = "This fluid has already been added to the project."
                        ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
                    Else
                        fluidNode = AddNodeToTreeView(Me.TVW_ProjectFluids, "", LVW_AvailableFluids.SelectedItems(0).Tag, LVW_AvailableFluids.SelectedItems(0).Text, -1, Nothing)
                        Me.TVW_ProjectFluids.SelectedNode = fluidNode
                        fluidNode.EnsureVisible()
                        AddNewAlias((fluidNode.Text))
                    End If

            End Select

            ' Control states are arranged after the tree changes and before any fluid data is
            ' loaded.
            ArrangeControlStates()

            ' Only custom and Bayer fluids are read through SetUpCustomFluidData. The tree's first
            ' node name is used to fill CurrentFluidObj.
            If SelectedFluidType = FluidDatabaseType.eDatabaseType_Custom Or SelectedFluidType = FluidDatabaseType.eDatabaseType_BayerLiquor Then
                shortName = TVW_ProjectFluids.Nodes(0).Text
                ' ErrorCode comes back through the last argument, and any nonzero value counts as
                ' a failure.
                SetUpCustomFluidData(shortName, CurrentFluidObj, 0, ErrorCode)
                If ErrorCode Then

                    'CUSTOMCODE
                    If ErrorCode = 2 And SelectedFluidType = 5 And TVW_ProjectFluids.Nodes(0).Tag = "n0" Then
                        ' Error code 2, together with the literal type 5 and the "n0" Tag, is
                        ' taken to mean the user-specified Bayer row. CurrentFluidObj is filled by
                        ' hand as an editable Bayer liquor with source 0. The node is then renamed
                        ' without the parentheses that the list row shows.
                        CurrentFluidObj.FluidName = "User Specified Bayer Liquor"
                        CurrentFluidObj.FluidType = FluidType.eBayerLiquor
                        CurrentFluidObj.FluidReadOnly = False
                        CurrentFluidObj.DBSourceNum = 0
                        TVW_ProjectFluids.Nodes(0).Text = CurrentFluidObj.FluidName
                    Else
                        ' The cursor is restored here because this path leaves before the later
                        ' setup runs.
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        ' The message names the first project fluid in COMPDATA, not the tree node
                        ' text that was looked up.
                        ErrMsg = "Could not find custom fluid '" & COMPDATA.SystemData.ProjectFluid(1).FluidName & "' in user database."
                        ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
                        ' The project fluid is set to "None" and property variation is set to
                        ' constant before returning early. Units, temperature range and focus are
                        ' not set up on this path.
                        COMPDATA.SystemData.ProjectFluid(1).FluidName = "None"

                        Me.OPT_PropertyVariation_Constant.Checked = True

                        Exit Sub
                    End If
                End If
            End If
            ' The shared setup runs for every fluid type that did not return early.
            SetupIndependentType()
            SetHTOption()
            ' Adding a fluid always resets property variation to constant.
            Me.OPT_PropertyVariation_Constant.Checked = True
            ' The temperature units combo is set to the preferred temperature unit, and the three
            ' False flags are passed through to Change_ComboBox_ListIndex.
            defVal = Change_ComboBox_ListIndex(Me.CMB_TemperatureUnits, COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE), False, False, False)
            ' Custom fluids take their range from UpdateTemperatureRange, and LDB fluids from
            ' the Tornevia limits.
            If SelectedFluidType = FluidDatabaseType.eDatabaseType_Custom Then
                UpdateTemperatureRange()
            ElseIf IsLDBFluid() Then
                CalcTorneviaTempLimits()
            End If
            ' The first node is selected and the node-click handler is called directly with a
            ' made-up left click on fluidNode. This fills the property fields without any mouse
            ' input.
            TVW_ProjectFluids.SelectedNode = TVW_ProjectFluids.Nodes(0)
            ' fluidNode keeps the value from the branch above; on the duplicate-key paths that is
            ' whatever it held before, possibly Nothing.
            TVW_ProjectFluids_NodeClick(TVW_ProjectFluids, New System.Windows.Forms.TreeNodeMouseClickEventArgs(fluidNode, MouseButtons.Left, 1, 0, 0))

            ' Focus goes to the first field the user is likely to edit for this fluid type.
            Select Case SelectedFluidType
                Case FluidDatabaseType.eDatabaseType_Custom, FluidDatabaseType.eDatabaseType_BayerLiquor
                    ' Custom and Bayer fluids start on temperature.
                    With TXT_Temperature
                        If .Enabled And .Visible Then
                            .Focus()
                        End If
                    End With
                Case FluidDatabaseType.eDatabaseType_BuiltInTornevia
                    ' Tornevia fluids that are not LDB fluids get focus on pressure. LDB fluids
                    ' get focus on temperature.
                    If TXT_Pressure.Enabled And TXT_Pressure.Visible And IsLDBFluid() = False Then
                        ' The inner test repeats the outer one, so it never changes the result.
                        If TXT_Pressure.Enabled And TXT_Pressure.Visible Then
                            TXT_Pressure.Focus()
                        End If
                    ElseIf TXT_Temperature.Enabled And TXT_Temperature.Visible Then
                        If TXT_Temperature.Enabled And TXT_Temperature.Visible Then
                            TXT_Temperature.Focus()
                        End If
                    End If
                ' RefProp goes to pressure when it can, and falls back to temperature when
                ' pressure is disabled or hidden.
                Case FluidDatabaseType.eDatabaseType_RefProp 'RefProp
                    If TXT_Pressure.Enabled And TXT_Pressure.Visible Then
                        If TXT_Pressure.Enabled And TXT_Pressure.Visible Then
                            TXT_Pressure.Focus()
                        End If
                    ElseIf TXT_Temperature.Enabled And TXT_Temperature.Visible Then
                        If TXT_Temperature.Enabled And TXT_Temperature.Visible Then
                            TXT_Temperature.Focus()
                        End If
                    End If

            End Select


            ' Bayer details are loaded last, after the node-click handler has run.
            If SelectedFluidType = FluidDatabaseType.eDatabaseType_BayerLiquor Then
                LoadBayerFluidInfo()
            End If

            ' Clearing the local only drops this reference; the node stays in the tree.
            fluidNode = Nothing
        Catch ex As System.Exception
            ' Any exception raised while adding, including one from RemoveFluid or
            ' SetUpCustomFluidData, ends the method here with a message.
            ShowMessage(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The handler has no body, so clicking a row only changes the ListView's own selection. Fluids
    ''' are added through BTN_Add_Click.
    ''' </summary>
    Private Sub LVW_AvailableFluids_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVW_AvailableFluids.Click
    End Sub

End Class
