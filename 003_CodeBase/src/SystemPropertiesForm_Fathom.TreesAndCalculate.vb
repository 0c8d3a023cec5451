' Fills the project-fluid tree, lets the user save the current fluid to the custom fluid database,
' and checks the form's inputs before handing each fluid type to its own property calculation,
' including a steam-table path defined here. The two tree loaders pick which project fluids to
' show from the form's usage type and the constant-property option, then select the first node by
' calling the node-click handler directly, so the rest of the form reacts as if the user had
' clicked it. The add-to-database handler reads the same tree (whether it is empty, the selected
' node's tag, the first node's text) together with CurrentFluidObj, and rebuilds the tree
' afterwards for user-specified Bayer fluids. The calculate handler checks the pressure and
' temperature text boxes and the temperature range, and only then runs a calculation routine,
' which reads the same text boxes and unit combos. Option Compare Text makes every string "=" and
' "<>" in this file case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO.File
Imports C1.Win.C1FlexGrid
Imports EGIS.ShapeFileLib
Imports DevExpress.Utils
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.Spreadsheet
Imports DevExpress.Spreadsheet.Charts
Imports DevExpress.XtraSpreadsheet.Services

Partial Friend Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds one top-level node per single fluid, or a mixture node with one child per component,
    ''' for the project fluids this form instance covers.
    ''' </summary>
    Private Sub LoadTorneviaIntoTree()

        ' In EXE mode any runtime error is skipped and the next statement runs, so one bad fluid
        ' entry does not stop the tree from loading; in other modes errors propagate to the
        ' caller.
        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If

        Dim FluidInd As Integer
        Dim StartingFluid As Integer
        Dim EndingFluid As Integer
        Dim Key As String
        Dim Txt As String
        Dim MixtureNode As TreeNode
        Dim FluidNode As TreeNode
        Dim c As Integer

        ' Constant-property options up to 3 (PT, VT, VP) show only project fluid 1; any other
        ' option shows 1 to NumberOfProjectFluids, e.g. with option 5 and three project fluids the
        ' loop runs 1 to 3. Outside system-properties usage only the pipe's own fluid index is
        ' loaded.
        If mvarFormUsageType = formusageEnum.formusageSystemProperties Then
            If Common.GetOption(FRM_Constant, (-1)) <= 3 Then 'PT, VT, VP
                StartingFluid = 1
                EndingFluid = 1
            Else
                StartingFluid = 1
                EndingFluid = SystemData.NumberOfProjectFluids
            End If
        Else
            StartingFluid = PipeFluidObjectIndex
            EndingFluid = PipeFluidObjectIndex
        End If

        For FluidInd = StartingFluid To EndingFluid

            ' Slots with no fluid name are skipped, so gaps in the project fluid array produce no
            ' nodes.
            If Not String.IsNullOrEmpty(SystemData.ProjectFluid(FluidInd).FluidName) Then

                ' A positive CPFluid_IR marks a single fluid; zero or negative falls through to
                ' the mixture branch, which uses CPMixtureNumber instead.
                Select Case SystemData.ProjectFluid(FluidInd).CPFluid_IR
                    Case Is > 0

                        ' The key joins the single-fluid prefix from MixKey(0, 0) with the fluid's
                        ' IR number, so two project fluids with the same IR would get the same
                        ' key.
                        FluidNode = AddNodeToTreeView(TVW_ProjectFluids, "", FLUID.MixKey(0, 0) & SystemData.ProjectFluid(FluidInd).CPFluid_IR, SystemData.ProjectFluid(FluidInd).FluidName, -1, Nothing)

                        ' The extra parentheses make VB pass a copy of the node text, so a ByRef
                        ' parameter cannot change the node's caption. The alias entry is created
                        ' before its alias name is set on the next line.
                        AddNewAlias((FluidNode.Text))
                        SetAliasName((FluidNode.Text), SystemData.ProjectFluid(FluidInd).FluidNameAlias)

                    Case Else
                        Key = FLUID.MixKey(1, SystemData.ProjectFluid(FluidInd).CPMixtureNumber)
                        ' The mixture node's key holds only the mixture number, and its caption
                        ' gets " (mixture)" so it differs from a single fluid of the same name.
                        MixtureNode = AddNodeToTreeView(TVW_ProjectFluids, "", Key, SystemData.ProjectFluid(FluidInd).FluidName & " (mixture)", -1, Nothing)
                        For c = 1 To SystemData.ProjectFluid(FluidInd).CPNumFluidsInMixture

                            ' The caption shows the fraction as a percentage, e.g. a
                            ' MixtureFraction of 0.4 gives 100 * 0.4 = 40 and text such as "Name
                            ' (40)%" formatted by ToSTR.
                            Txt = SystemData.ProjectFluid(FluidInd).CPMixture(c).Fluidname & " (" & ToSTR(100 * SystemData.ProjectFluid(FluidInd).CPMixture(c).MixtureFraction) & "%)"
                            ' Component keys join the mixture-component prefix for this mixture
                            ' number with the component's IR, so the same component in two
                            ' mixtures gets two different keys.
                            Key = FLUID.MixKey(2, SystemData.ProjectFluid(FluidInd).CPMixtureNumber) & ToSTR(SystemData.ProjectFluid(FluidInd).CPMixture(c).FluidIR)
                            ' The parent is found through MixtureNode.Tag, so this relies on
                            ' AddNodeToTreeView having set that tag when it created the mixture
                            ' node.
                            FluidNode = AddNodeToTreeView(TVW_ProjectFluids, MixtureNode.Tag, Key, Txt, -1, Nothing)
                            AddNewAlias(SystemData.ProjectFluid(FluidInd).CPMixture(c).Fluidname)
                            SetAliasName(SystemData.ProjectFluid(FluidInd).CPMixture(c).Fluidname, SystemData.ProjectFluid(FluidInd).CPMixture(c).FluidNameAlias)
                            ' The child's Tag is then replaced by its mass fraction, so code
                            ' reading a component node's Tag gets the fraction, not the key.
                            FluidNode.Tag = SystemData.ProjectFluid(FluidInd).CPMixture(c).MixtureFraction

                        Next c


                        ' Expanding the mixture makes its components visible without a click.
                        MixtureNode.Expand()

                End Select

            End If


        Next FluidInd

        ' Selecting the first node and invoking the click handler directly fills the property
        ' fields for it; nothing is selected when no fluid produced a node.
        If TVW_ProjectFluids.Nodes.Count > 0 Then
            FluidNode = TVW_ProjectFluids.Nodes.Item(0)
            TVW_ProjectFluids.SelectedNode = FluidNode

            ' The synthesized event args describe a single left click at (0, 0) on that node.
            TVW_ProjectFluids_NodeClick(TVW_ProjectFluids, New System.Windows.Forms.TreeNodeMouseClickEventArgs(FluidNode, MouseButtons.Left, 1, 0, 0))

            With TXT_Temperature
                ' Focus is moved only when the box is both enabled and visible, because Focus
                ' cannot take effect on a hidden or disabled control.
                If .Enabled And .Visible Then .Focus()
            End With

        End If

    End Sub
    ''' <summary>
    ''' Same tree layout as LoadTorneviaIntoTree, but each single fluid is also initialized in
    ''' REFPROP as it is added. Mixture components are not initialized here.
    ''' </summary>
    Private Sub LoadRefPropIntoTree()

        ' As in the TorneVia loader, EXE mode skips runtime errors, here also any error raised
        ' while REFPROP is initialized for a fluid.
        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If

        Dim FluidInd As Integer
        Dim StartingFluid As Integer
        Dim EndingFluid As Integer
        Dim Key As String
        Dim Txt As String
        Dim MixtureNode As TreeNode
        Dim FluidNode As TreeNode
        Dim c As Integer

        If mvarFormUsageType = formusageEnum.formusageSystemProperties Then
            ' Same fluid range rules as LoadTorneviaIntoTree: fluid 1 only for the PT, VT and VP
            ' options, all project fluids otherwise, or the pipe's fluid outside system-properties
            ' usage.
            If Common.GetOption(FRM_Constant, (-1)) <= 3 Then 'PT, VT, VP
                StartingFluid = 1
                EndingFluid = 1

            Else
                StartingFluid = 1
                EndingFluid = SystemData.NumberOfProjectFluids
            End If
        Else
            StartingFluid = PipeFluidObjectIndex
            EndingFluid = PipeFluidObjectIndex
        End If

        For FluidInd = StartingFluid To EndingFluid

            If Not String.IsNullOrEmpty(SystemData.ProjectFluid(FluidInd).FluidName) Then
                Select Case SystemData.ProjectFluid(FluidInd).CPFluid_IR
                    Case Is > 0
                        FluidNode = AddNodeToTreeView(TVW_ProjectFluids, "", FLUID.MixKey(0, 0) & SystemData.ProjectFluid(FluidInd).CPFluid_IR, SystemData.ProjectFluid(FluidInd).FluidName, -1, Nothing)
                        AddNewAlias((FluidNode.Text))
                        SetAliasName((FluidNode.Text), SystemData.ProjectFluid(FluidInd).FluidNameAlias)
                        ' REFPROP is set up for this fluid's IR right after its node and alias
                        ' exist, so a later node click can query REFPROP for it.
                        RefProp.Initialize(SystemData.ProjectFluid(FluidInd).CPFluid_IR, True)
                    Case Else
                        Key = FLUID.MixKey(1, SystemData.ProjectFluid(FluidInd).CPMixtureNumber)
                        MixtureNode = AddNodeToTreeView(TVW_ProjectFluids, "", Key, SystemData.ProjectFluid(FluidInd).FluidName & " (mixture)", -1, Nothing)

                        For c = 1 To SystemData.ProjectFluid(FluidInd).CPNumFluidsInMixture
                            Txt = SystemData.ProjectFluid(FluidInd).CPMixture(c).Fluidname & " (" & ToSTR(100 * SystemData.ProjectFluid(FluidInd).CPMixture(c).MixtureFraction) & "%)"
                            Key = FLUID.MixKey(2, SystemData.ProjectFluid(FluidInd).CPMixtureNumber) & ToSTR(SystemData.ProjectFluid(FluidInd).CPMixture(c).FluidIR)
                            ' Each component node is a child of the mixture node and its Tag
                            ' becomes the component's fraction, the same as in the TorneVia
                            ' loader.
                            FluidNode = AddNodeToTreeView(TVW_ProjectFluids, MixtureNode.Tag, Key, Txt, -1, Nothing)
                            AddNewAlias(SystemData.ProjectFluid(FluidInd).CPMixture(c).Fluidname)
                            SetAliasName(SystemData.ProjectFluid(FluidInd).CPMixture(c).Fluidname, SystemData.ProjectFluid(FluidInd).CPMixture(c).FluidNameAlias)
                            FluidNode.Tag = SystemData.ProjectFluid(FluidInd).CPMixture(c).MixtureFraction
                        Next c

                        MixtureNode.Expand()
                End Select
            End If

        Next FluidInd

        If TVW_ProjectFluids.Nodes.Count > 0 Then
            FluidNode = TVW_ProjectFluids.Nodes.Item(0)
            TVW_ProjectFluids.SelectedNode = FluidNode
            ' The direct handler call makes the first node's properties appear as if the user had
            ' clicked it.
            TVW_ProjectFluids_NodeClick(TVW_ProjectFluids, New System.Windows.Forms.TreeNodeMouseClickEventArgs(FluidNode, MouseButtons.Left, 1, 0, 0))

            With TXT_Temperature
                If .Enabled And .Visible Then .Focus()
            End With

        End If

    End Sub

    ''' <summary>
    ''' Copies the current fluid into a new CFluid under a chosen name and adds it to the custom
    ''' fluid database, asking for a new name when the current one is reserved or already taken.
    ''' </summary>
    Private Sub BTN_AddToDatabase_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddToDatabase.Click

        Dim resp As DialogResult
        Dim ThisFluidObj As CFluid
        Dim fluidname As String
        Dim MessageText As String
        Dim NameFormObj As NameForm = New NameForm

        Dim UsingABayerSlurry As Boolean

        ' An empty tree is treated as the Bayer slurry case, where the fluid comes from
        ' CurrentFluidObj and not from a tree node.
        If TVW_ProjectFluids.Nodes.Count = 0 Then
            UsingABayerSlurry = True
        Else
            UsingABayerSlurry = False
        End If

        If CurrentFluidObj.FluidType = FluidTypeEnum.fluidtypeBayer Then

            fluidname = ""

            ' In the slurry case the dialog starts with the current name; otherwise only a
            ' selected node whose Tag is "n0" may be added, and any other tag ends the handler
            ' with a warning.
            If UsingABayerSlurry Then
                fluidname = CurrentFluidObj.FluidName
            Else
                'check selected node type.  If this is 'custom' then do not add. If fluid, then add.
                If TVW_ProjectFluids.SelectedNode.Tag <> "n0" Then
                    MessageText = "You cannot add a fluid that is already added to the database. Please remove the fluid first by clicking Fluid Database Edit from the Database menu."
                    ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                    Exit Sub
                End If
            End If

            ' The name dialog repeats until the user cancels or enters a name that is neither the
            ' reserved name nor an existing database fluid; a rejected name is cleared so the loop
            ' asks again.
            Do
                With NameFormObj
                    .Text = "Fluid Name"
                    .TXT_Name.Text = fluidname
                    resp = .ShowDialog()
                    fluidname = .TXT_Name.Text
                End With

                ' Under Option Compare Text this match ignores case, so "user specified bayer
                ' liquor" is rejected too.
                If fluidname = "User Specified Bayer Liquor" Then
                    MessageText = "That name is invalid for a database fluid. Please enter a new name."
                    ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                    fluidname = ""

                ElseIf CUSTOM.GetCustomFluidIndex(fluidname) > 0 Then    'is fluidname already used?
                    MessageText = "That name is already used as a database fluid. Please enter a new name."
                    ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                    fluidname = ""
                End If
            Loop Until resp <> DialogResult.OK Or Not String.IsNullOrEmpty(fluidname)

            ' Cancelling the name dialog leaves the database and the current fluid unchanged.
            If resp <> DialogResult.OK Then
                Exit Sub
            End If

            ' For a user-specified Bayer fluid the entered data is saved before the current fluid
            ' takes the new name and alias.
            If Not UsingABayerSlurry Then
                SaveBayerUserSpecifiedFluid()
            End If
            CurrentFluidObj.FluidName = fluidname
            CurrentFluidObj.FluidNameAlias = fluidname

        Else

            ' For non-Bayer fluids the current name is kept unless it matches the first tree node
            ' and is already a database fluid.
            fluidname = CurrentFluidObj.FluidName

            If TVW_ProjectFluids.Nodes.Count > 0 Then
                If TVW_ProjectFluids.Nodes(0).Text = fluidname Then
                    If GetCustomFluidIndex(fluidname) > 0 Then

                        Do
                            With NameFormObj
                                .Text = "Fluid Name"
                                ' The suggested name adds "_1", e.g. "Brine" becomes "Brine_1"; if
                                ' that name is taken as well, the user is asked again.
                                .TXT_Name.Text = fluidname & "_1"
                                resp = .ShowDialog()
                                fluidname = .TXT_Name.Text
                            End With

                            If GetCustomFluidIndex(fluidname) > 0 Then    'is fluidname already used?
                                MessageText = "That name is already used as a database fluid. Please enter a new name."
                                ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                                fluidname = ""
                            End If
                        Loop Until resp <> DialogResult.OK Or Not String.IsNullOrEmpty(fluidname)
                        If resp <> DialogResult.OK Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        ' This final Yes/No confirmation shows the name that will be stored.
        MessageText = "Do you want to add '" & fluidname & "' to the fluid database?"
        resp = ShowMessage(MessageText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)

        If resp = DialogResult.Yes Then

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'CHANGE CURRENT FLUID NAME, THEN ADD CURRENT FLUID TO DATABASE.
            ThisFluidObj = Nothing
            ' A new CFluid is filled from the current fluid, so renaming it does not rename
            ' CurrentFluidObj in this branch.
            ThisFluidObj = New CFluid
            With ThisFluidObj
                ' A current fluid named "None", or with a blank name, counts as missing and
                ' nothing is added.
                If CurrentFluidObj.FluidName <> "None" And Not String.IsNullOrWhiteSpace(CurrentFluidObj.FluidName) Then
                    'Get fluid properties into FluidObj
                    .CopyMeFromFluidData(CurrentFluidObj, False, False)
                    .FluidName = fluidname
                    ' The copy is marked writable and typed from the form's current selection, not
                    ' from CurrentFluidObj's FluidType.
                    .FluidReadOnly = False
                    .FluidType = GetFluidTypeFromForm()
                Else
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    MessageText = "Could not find fluid in database."
                    ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                    Exit Sub
                End If

            End With

            'go on and add it.
            AddCustomFluid(ThisFluidObj)

            ' The available-fluids list for the new fluid's type is reloaded so the added entry
            ' can be found in it below.
            LoadFluidsIntoList(ThisFluidObj.FluidType, LVW_AvailableFluids, True)

            'if we're adding a custom fluid then remove it after it's added to the database so it doesn't become the 'current fluid again' when button is clicked again
            If CurrentFluidObj.FluidType = FluidTypeEnum.fluidtypeBayer And Not UsingABayerSlurry Then

                ' After a user-specified Bayer fluid is saved, it is removed and the tree is
                ' rebuilt with one node for the new database entry, so another click adds nothing
                ' twice.
                RemoveFluid()

                Dim newplace As ListViewItem
                ' The list item found by the entered name supplies the new node's key (its Tag)
                ' and caption (its Text).
                newplace = LVW_AvailableFluids.FindItemWithText(fluidname)
                newplace.Selected = False

                Dim FluidNode As TreeNode
                ' Clearing first leaves the new database fluid as the only node in the tree.
                TVW_ProjectFluids.Nodes.Clear()
                FluidNode = AddNodeToTreeView(TVW_ProjectFluids, "", CStr(newplace.Tag), newplace.Text, -1, Nothing)
                TVW_ProjectFluids.SelectedNode = FluidNode

                ' The simulated click loads the new node's data into the form.
                TVW_ProjectFluids_NodeClick(TVW_ProjectFluids, New System.Windows.Forms.TreeNodeMouseClickEventArgs(FluidNode, MouseButtons.Left, 1, 0, 0))

                newplace = Nothing
                FluidNode = Nothing

            End If


            ' The wait cursor set before the copy is cleared here; the earlier exits that happen
            ' after it was set clear it themselves.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Checks the inputs each fluid type needs, then runs that type's calculation; any exception is
    ''' shown to the user instead of reaching the caller.
    ''' </summary>
    Private Sub BTN_Calculate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Calculate.Click

        Dim resp As DialogResult
        Dim MessageText As String

        Try

            ' Types 2 and 3 run CalculateTorneviaProps, 1 the custom-fluid transfer, 4 the steam
            ' tables, 5 the Bayer transfer, and 6 and 7 REFPROP.
            Select Case GetFluidTypeFromForm()
                Case 2, 3

                    ' Pressure may be blank only when IsLDBFluid() is true; the message also asks
                    ' for temperature when both boxes are empty.
                    If String.IsNullOrEmpty(TXT_Pressure.Text) And Not IsLDBFluid() Then
                        If String.IsNullOrEmpty(TXT_Temperature.Text) Then
                            MessageText = "First enter a pressure and temperature."
                        Else
                            MessageText = "First enter a pressure."
                        End If
                        ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                        With TXT_Pressure
                            If .Enabled And .Visible Then .Focus()
                        End With

                        Exit Sub
                    End If

                    If String.IsNullOrEmpty(TXT_Temperature.Text) Then
                        MessageText = "First enter a temperature."
                        ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                        With TXT_Temperature
                            If .Enabled And .Visible Then .Focus()
                        End With

                        Exit Sub
                    End If

                    If OutOfTemperatureRange() Then

                        MessageText = "Temperature is outside range of " & LBL_TempRange.Text & ". Do you want to calculate properties anyway?"
                        ' The Yes/No prompt defaults to No, and No clears the property fields so
                        ' no stale values remain shown.
                        resp = ShowMessage(MessageText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button2, Nothing)
                        If resp = DialogResult.No Then
                            ClearProperties()
                            Exit Sub
                        End If
                    End If

                    ' In advanced slurry mode the calculation is blocked when the solids data
                    ' fails its check.
                    If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
                        If IsSolidsInfoOK() = False Then
                            Exit Sub
                        End If
                        If IsConcentrationOK() = False Then
                        End If
                    End If

                    CalculateTorneviaProps()
                    ' This is set only after a TorneVia, steam or REFPROP calculation. The type 1
                    ' and type 5 paths leave it unchanged.
                    COMPDATA.SystemData.HeatXferAvailable = 2

                Case 1

                    ' The temperature box holds whatever the fluid's independent variable is, so
                    ' the message and range prompt name that variable through FluidIndVarText.
                    If String.IsNullOrEmpty(TXT_Temperature.Text) Then
                        MessageText = "First enter a " & FLUID.FluidIndVarText(CurrentFluidObj.IndependentVariableType, False, 0) & "."
                        ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                        With TXT_Temperature
                            If .Enabled And .Visible Then .Focus()
                        End With

                        Exit Sub
                    End If

                    If OutOfTemperatureRange() Then
                        MessageText = FLUID.FluidIndVarText(CurrentFluidObj.IndependentVariableType, True, 0) & " is outside range of " & LBL_TempRange.Text & ". Do you want to calculate properties anyway?"
                        resp = ShowMessage(MessageText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button2, Nothing)
                        If resp = DialogResult.No Then
                            ClearProperties()
                            Exit Sub
                        End If
                    End If

                    If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
                        If IsSolidsInfoOK() = False Then
                            Exit Sub
                        End If
                        If IsConcentrationOK() = False Then
                        End If
                    End If

                    ' The custom-fluid path needs no pressure; the transfer routine gets
                    ' CloseFormFlag.
                    TransferCustomPropertyData(CloseFormFlag)

                Case 4

                    ' The steam path always needs a pressure, with no IsLDBFluid exception.
                    If String.IsNullOrEmpty(TXT_Pressure.Text) Then
                        If String.IsNullOrEmpty(TXT_Temperature.Text) Then
                            MessageText = "First enter a pressure and temperature."
                        Else
                            MessageText = "First enter a pressure."
                        End If

                        ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                        If TXT_Pressure.Visible And TXT_Pressure.Enabled Then TXT_Pressure.Focus()

                        Exit Sub
                    End If

                    If String.IsNullOrEmpty(TXT_Temperature.Text) Then
                        MessageText = "First enter a temperature."
                        ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                        If TXT_Temperature.Visible And TXT_Temperature.Enabled Then TXT_Temperature.Focus()

                        Exit Sub
                    End If

                    If OutOfTemperatureRange() Then
                        MessageText = "Temperature is outside range of " & LBL_TempRange.Text & ". Do you want to calculate properties anyway?"
                        resp = ShowMessage(MessageText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button2, Nothing)
                        If resp = DialogResult.No Then
                            ClearProperties()
                            Exit Sub
                        End If
                    End If

                    If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
                        If IsSolidsInfoOK() = False Then
                            Exit Sub
                        End If
                        If IsConcentrationOK() = False Then
                        End If
                    End If

                    SteamCalcPropsForForm()
                    COMPDATA.SystemData.HeatXferAvailable = 2

                Case 5

                    ' The Bayer path checks only that the first input is present, with no range
                    ' prompt and no solids check.
                    If String.IsNullOrEmpty(TXT_Temperature.Text) Then
                        MessageText = "First enter a " & FLUID.FluidIndVarText(CurrentFluidObj.IndependentVariableType, False, 0) & "."
                        ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                        With TXT_Temperature
                            If .Enabled And .Visible Then .Focus()
                        End With

                        Exit Sub
                    End If
                    If IsConcentrationOK() = False Then
                    End If

                    TransferBayerPropertyData(CloseFormFlag)

                ' REFPROP types need both pressure and temperature.
                Case 6, 7

                    If String.IsNullOrEmpty(TXT_Pressure.Text) Then
                        If String.IsNullOrEmpty(TXT_Temperature.Text) Then
                            MessageText = "First enter a pressure and temperature."
                        Else
                            MessageText = "First enter a pressure."
                        End If


                        ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)

                        If TXT_Pressure.Visible And TXT_Pressure.Enabled Then TXT_Pressure.Focus()
                        Exit Sub
                    End If

                    If String.IsNullOrEmpty(TXT_Temperature.Text) Then
                        MessageText = "First enter a temperature."

                        ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)

                        If TXT_Temperature.Visible And TXT_Temperature.Enabled Then TXT_Temperature.Focus()
                        Exit Sub
                    End If


                    ' Unlike the other paths, an out-of-range temperature cannot be overridden
                    ' here: properties are cleared and the calculation ends.
                    If OutOfTemperatureRange() Then

                        MessageText = "NIST REFPROP requires a valid temperature and pressure before properties can be calculated."
                        ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)

                        ClearProperties()
                        Exit Sub

                    End If

                    If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
                        If IsSolidsInfoOK() = False Then
                            Exit Sub
                        End If
                        If IsConcentrationOK() = False Then
                        End If
                    End If

                    CalculateRefPropPropsForForm()
                    COMPDATA.SystemData.HeatXferAvailable = 2
            End Select

        Catch ex As Exception

            ' Any exception thrown while checking or calculating is reported through ShowMessage.
            ShowMessage(ex, Me, "")

        End Try

    End Sub

#Region "Calculation - Steam Properties"

    ''' <summary>
    ''' Computes steam density, viscosity and, for phase option 0, vapor pressure from the entered
    ''' pressure and temperature, and writes them in the selected units.
    ''' </summary>
    Private Sub SteamCalcPropsForForm()

        Dim Press As Double
        Dim Temp As Double
        Dim TempInp, PressInp As Single
        Dim DensityOutput As Single
        Dim ViscosityOutput As Single
        Dim VaporPressureOutput As Single
        Dim StateInp As Integer

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If

        ' The error flag is reset first, so the check after the density call sees only an error
        ' from this calculation.
        SolverError = SolverErrorEnum.NO_ERRORS

        ' The phase option picks which steam state the tables are queried for and whether a vapor
        ' pressure is computed.
        StateInp = Common.GetOption(FRM_TorneviaPhase, (-1)) 'vapor/liquid

        TempInp = Common.CSingle(TXT_Temperature.Text, False, False)
        PressInp = Common.CSingle(TXT_Pressure.Text, False, False)
        ' Inputs are converted from the selected units into the target named by "", which the
        ' GetSolidEffect calls below label as deg. R for temperature.
        Temp = UNITS.ConvertTemperature(TempInp, CMB_TemperatureUnits.Text, "")
        Press = UNITS.ConvertPressure(PressInp, CMB_PressureUnits.Text, "", -1)

        DensityOutput = CSng(FLUID.SteamCalcProp(FLUID.stmcalcPropEnum.stmcalcPressure, FLUID.stmcalcPropEnum.stmcalcTemperature, FLUID.stmcalcPropEnum.stmcalcDensity, Press, Temp, StateInp, False, 1))
        ' On a steam-table error the method stops before any text box is written, so the previous
        ' results stay on screen.
        If SolverError = SolverErrorEnum.STMCALC_ERROR Then
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        ViscosityOutput = CSng(FLUID.SteamCalcProp(FLUID.stmcalcPropEnum.stmcalcPressure, FLUID.stmcalcPropEnum.stmcalcTemperature, FLUID.stmcalcPropEnum.stmcalcViscosity, Press, Temp, StateInp, False, 1))

        ' Vapor pressure comes from the saturated-liquid state at the given temperature only when
        ' the phase option is 0; other options show a blank field.
        If StateInp = 0 Then
            VaporPressureOutput = CSng(FLUID.SteamCalcProp(FLUID.stmcalcPropEnum.stmcalcTemperature, FLUID.stmcalcPropEnum.stmcalcSaturatedLiquid, FLUID.stmcalcPropEnum.stmcalcPressure, Temp, 0, StateInp, False, 1))
        Else
            VaporPressureOutput = 0
        End If

        ' Density comes back in lbm/ft3 and viscosity in lbm/s-ft, and each is multiplied by the
        ' factor for the selected display unit.
        TXT_Density.Text = ToSTR(DensityOutput * UNITS.Convert_From_lbm_ft3(CMB_DensityUnits.Text))
        TXT_Viscosity.Text = ToSTR(ViscosityOutput * UNITS.Convert_From_lbm_p_sec_ft(CMB_ViscosityUnits.Text))

        If StateInp = 0 Then
            TXT_VaporPressure.Text = ToSTR(UNITS.ConvertPressure(VaporPressureOutput, "", CMB_VaporPressureUnits.Text, -1))
        Else
            TXT_VaporPressure.Text = ""
        End If

        ' The plain fluid fields are already written, so the slurry adjustment below changes only
        ' the advanced-slurry fields.
        Select Case FormDisplayMode
            Case formmodeEnum.formmodeNormal
                Call ResetSolidsObjInfo()
            Case formmodeEnum.formmodeAdvancedSlurry
                ' The solids data is updated for this pressure and temperature before
                ' GetSolidEffect adjusts the pure-steam density and viscosity.
                TransferSolidsInfo(CSng(Press), CSng(Temp))

                With CurrentFluidObj
                    DensityOutput = .GetSolidEffect(fluidPropertyTypeEnum.fluidPropertyDensity, DensityOutput, "lbm/ft3", Temp, "deg. R")
                    ViscosityOutput = .GetSolidEffect(fluidPropertyTypeEnum.fluidPropertyViscosity, ViscosityOutput, "lbm/s-ft", Temp, "deg. R")
                End With

                TXT_SlurryDensityAdv.Text = ToSTR(DensityOutput * UNITS.Convert_From_lbm_ft3(CMB_DensityUnits.Text))
                TXT_SlurryViscosityAdv.Text = ToSTR(ViscosityOutput * UNITS.Convert_From_lbm_p_sec_ft(CMB_ViscosityUnits.Text))
                ' The slurry vapor pressure copies the fluid value, because only density and
                ' viscosity are adjusted for solids.
                TXT_SlurryVaporPressureAdv.Text = TXT_VaporPressure.Text
        End Select

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

#End Region

End Class
