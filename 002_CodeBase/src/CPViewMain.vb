Option Strict Off
Option Explicit On

''' <summary>
''' The viewer's main window: the working fluid (tree, recent fluids, aliases), the two input
''' properties, the output grid, and the menus that reach the program's jobs.
''' </summary>
Friend Class CPViewMain

    Friend InputMode As inputmodeEnum
    Friend Loading As Boolean

    'Aliases of the fluids in the tree
    Friend NumFluidAlias As Integer
    Friend CPFluidName() As String
    Friend CPFluidNameAlias() As String

    'Sections printed (0 input data, 1 results), set in PrintFormatForm
    Friend PrintFormats() As FlagNameType
    Friend PrintSectionsOnNewPages As Boolean

    Friend ReadOnly OPT_InputMode() As RadioButton
    Private ReadOnly MNU_File_Recent() As ToolStripMenuItem

    Friend Sub New()
        InitializeComponent()
        OPT_InputMode = {OPT_InputMode_Single, OPT_InputMode_TwoPoints, OPT_InputMode_Range}
        MNU_File_Recent = {MNU_File_Recent0, MNU_File_Recent1, MNU_File_Recent2, MNU_File_Recent3}
        ReDim PrintFormats(1)
        PrintFormats(0).Name = "Input Data"
        PrintFormats(0).Use = True
        PrintFormats(1).Name = "Results"
        PrintFormats(1).Use = True
    End Sub

#Region "State read by the program"

    'Caption of recent file menu Index (see Update_LastFileOnMenus)
    Default Friend WriteOnly Property RecentFileCaption(ByVal Index As Integer) As String
        Set(ByVal value As String)
            MNU_File_Recent(Index).Text = value
            MNU_File_Recent(Index).Tag = Index
        End Set
    End Property

    Friend Sub ShowRecentFile(ByVal Index As Integer)
        MNU_File_Recent(Index).Visible = True
        SEP_File4.Visible = True
    End Sub

    Friend ReadOnly Property FluidType As Fluid.FluidTypes
        Get
            If TVW_ProjectFluids.Nodes.Count = 0 Then Return Fluid.FluidTypes.None
            If Fluid.SysPropFluidType(TVW_ProjectFluids.Nodes(0).Name) = CPFLUID_MIX_PARENT Then Return Fluid.FluidTypes.Mixture
            Return Fluid.FluidTypes.Pure
        End Get
    End Property

    'Value 1, value 2 and increment boxes of input PropNum
    Friend Function ValueBoxes(ByVal PropNum As Integer) As TextBox()
        If PropNum = 1 Then Return {TXT_Property1Value1, TXT_Property1Value2, TXT_Property1Inc}
        Return {TXT_Property2Value1, TXT_Property2Value2, TXT_Property2Inc}
    End Function

    Friend ReadOnly Property Property1Type As propertyEnum
        Get
            Return Math.Max(CMB_Property1.AFTListSelectedValue, 0)
        End Get
    End Property
    Friend ReadOnly Property Property2Type As propertyEnum
        Get
            Return Math.Max(CMB_Property2.AFTListSelectedValue, 0)
        End Get
    End Property
    Friend ReadOnly Property Property1Name As String
        Get
            Return CMB_Property1.AFTListSelectedNameText
        End Get
    End Property
    Friend ReadOnly Property Property2Name As String
        Get
            Return CMB_Property2.AFTListSelectedNameText
        End Get
    End Property
    Friend ReadOnly Property Property1Units As String
        Get
            Return If(CMB_Property1Units.SelectedIndex < 0, "", CMB_Property1Units.AFTListSelectedNameText)
        End Get
    End Property
    Friend ReadOnly Property Property2Units As String
        Get
            Return If(CMB_Property2Units.SelectedIndex < 0, "", CMB_Property2Units.AFTListSelectedNameText)
        End Get
    End Property
    Friend ReadOnly Property Property1Value1 As Double
        Get
            Return CDouble(TXT_Property1Value1.Text)
        End Get
    End Property
    Friend ReadOnly Property Property1Value2 As Double
        Get
            Return CDouble(TXT_Property1Value2.Text)
        End Get
    End Property
    Friend ReadOnly Property Property1Increment As Double
        Get
            Return CDouble(TXT_Property1Inc.Text)
        End Get
    End Property
    Friend ReadOnly Property Property2Value1 As Double
        Get
            Return CDouble(TXT_Property2Value1.Text)
        End Get
    End Property
    Friend ReadOnly Property Property2Value2 As Double
        Get
            Return CDouble(TXT_Property2Value2.Text)
        End Get
    End Property
    Friend ReadOnly Property Property2Increment As Double
        Get
            Return CDouble(TXT_Property2Inc.Text)
        End Get
    End Property

#End Region

#Region "Load and close"

    Private Sub CPViewMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If EXE_Mode Then On Error Resume Next
        SetFonts(Me)
        MaxRecentFluids = 10
        CP_Setup()
        ReadApplicationInitializationFile()
        InitializeProjectObjects()
        Read_INI_RecentFluids()
        MNU_Help_Order.Visible = DemoType > 0
        MNU_Help_LatestRelease.Visible = DemoType = 0
        NewProject()
    End Sub

    Private Sub CPViewMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not Quit() Then e.Cancel = True
    End Sub

#End Region

#Region "Fluid"

    ''' <summary>
    ''' Builds the working fluid from the tree that CreateMixtureForm filled, then resets the inputs
    ''' for it.
    ''' </summary>
    Friend Sub FluidChanged()
        If TVW_ProjectFluids.Nodes.Count = 0 Then Exit Sub
        SetupWorkingFluid(FluidType)
        UpdateRecentFluids()
        InputsChanged()
    End Sub

    'The property lists, units and value boxes follow the fluid; the output is cleared
    Private Sub InputsChanged()
        LoadInputStateSelections(1, False)
        LoadInputStateSelections(2, False)
        LoadStateUnits(CMB_Property1, CMB_Property1Units)
        LoadStateUnits(CMB_Property2, CMB_Property2Units)
        SetInputControls()
        ClearOutput()
        ModelSavedFlag = False
    End Sub

    Private Sub ShowFluidForm(ByVal Mixture As Boolean)
        Dim FluidForm As New CreateMixtureForm
        'Its load sets up the composition grid, then takes up a mixture (the tag "mixture")
        If Mixture Then FluidForm.Tag = "mixture" Else FluidForm.ShowPureData()
        If FluidForm.ShowDialog() = DialogResult.OK Then FluidChanged()
    End Sub

    Private Sub BTN_SelectFluid_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectFluid.Click
        ShowFluidForm(False)
    End Sub

    Private Sub BTN_CreateMixture_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_CreateMixture.Click
        ShowFluidForm(True)
    End Sub

    Private Sub BTN_RemoveFluid_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_RemoveFluid.Click
        RemoveFluid()
        TXT_Alias.Clear()
        TXT_Alias.Enabled = False
        InputsChanged()
    End Sub

    Private Sub CMB_RecentFluids_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_RecentFluids.SelectionChangeCommitted
        If CMB_RecentFluids.SelectedIndex < 0 Then Exit Sub
        Dim Recent As New CFluid
        Recent.CopyMeFromFluidData(RecentFluids(CMB_RecentFluids.SelectedIndex))
        RemoveFluid()
        WorkingFluidObj = Recent
        MixtureBasis = Recent.MixtureFractionType
        LoadTorneviaIntoTree()
        InputsChanged()
    End Sub

    Private Sub CM_MenuStrip_ClearRecentFluids_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CM_MenuStrip_ClearRecentFluids.Click
        ClearRecentFluids()
        InputsChanged()
    End Sub

    Private Sub TVW_ProjectFluids_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TVW_ProjectFluids.NodeMouseClick
        TreeNodeClicked(e.Node)
    End Sub

    Private Sub BTN_SetAlias_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SetAlias.Click
        SetAliasName(TXT_Alias.Tag, TXT_Alias.Text)
        AliasChanged()
    End Sub

    Private Sub BTN_ResetAlias_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_ResetAlias.Click
        SetAliasName(TXT_Alias.Tag, TXT_Alias.Tag)
        TXT_Alias.Text = TXT_Alias.Tag
        AliasChanged()
    End Sub

    Private Sub AliasChanged()
        TransferAliasToFluidObject()
        UpdateRecentFluidsMenu()
        Write_INI_RecentFluids()
        ModelSavedFlag = False
    End Sub

#End Region

#Region "Input"

    Private Sub OPT_InputMode_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_InputMode_Single.CheckedChanged, OPT_InputMode_TwoPoints.CheckedChanged, OPT_InputMode_Range.CheckedChanged
        If Loading OrElse Not DirectCast(sender, RadioButton).Checked Then Exit Sub
        InputMode = Array.IndexOf(OPT_InputMode, sender)
        SetInputControls()
        ClearOutput()
    End Sub

    Private Sub CMB_Property_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_Property1.SelectionChangeCommitted, CMB_Property2.SelectionChangeCommitted
        Dim PropNum As Integer = If(sender Is CMB_Property1, 1, 2)
        LoadInputStateSelections(3 - PropNum, False)
        LoadStateUnits(CMB_Property1, CMB_Property1Units)
        LoadStateUnits(CMB_Property2, CMB_Property2Units)
        For Each Box As TextBox In ValueBoxes(PropNum)
            Box.Clear()
        Next
        SetInputControls()
        ClearOutput()
    End Sub

    Private Sub TXT_Property_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TXT_Property1Value1.TextChanged, TXT_Property1Value2.TextChanged, TXT_Property1Inc.TextChanged, TXT_Property2Value1.TextChanged, TXT_Property2Value2.TextChanged, TXT_Property2Inc.TextChanged
        If Loading Then Exit Sub
        CheckCalcButtonEnabled()
        ModelSavedFlag = False
    End Sub

    Private Sub BTN_Calculate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Calculate.Click, MNU_Calculate.Click
        If CheckCalcButtonEnabled() Then CalculateOutput()
    End Sub

#End Region

#Region "Output"

    Private Sub BTN_Graph_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Graph.Click, MNU_Tools_Graph.Click
        GraphForm = New GraphPropertiesForm
        LoadGraphSelections(GraphForm)
        GraphForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The graph plots the shown parameters (the first two preselected) against the property the
    ''' range varies, each in the units of the output grid.
    ''' </summary>
    Friend Sub LoadGraphSelections(ByVal Graph As GraphPropertiesForm)
        Dim RangeProperty As Integer = GetPropertyTypeForRange()
        With Graph
            .CMB_IndependentProperty.BindStart()
            .CMB_IndependentProperty.AFTListAdd(PropOutputParams(RangeProperty).OutputCtrlName, RangeProperty)
            .CMB_IndependentProperty.BindEnd()
            .CMB_IndependentProperty.SelectedIndex = 0
            LoadStateUnits(.CMB_IndependentProperty, .CMB_IndependentPropertyUnits)
            .CMB_IndependentPropertyUnits.AFTListSetSelectedItem(If(IsLDBFluid(), Property1Units, Property2Units))

            Dim Lists() As AFTComboBox = {.CMB_DependentProperty1, .CMB_DependentProperty2}
            Dim UnitLists() As AFTComboBox = {.CMB_DependentProperty1Units, .CMB_DependentProperty2Units}
            For k As Integer = 0 To 1
                Lists(k).BindStart()
                For i As Integer = 1 To OutputData.ShownParameters.Length - 1
                    Dim Index As Integer = OutputData.ShownParameters(i).PropertyIndex
                    If Not PropOutputParams(Index).TextOnlyOutput Then Lists(k).AFTListAdd(PropOutputParams(Index).OutputCtrlName, Index)
                Next
                Lists(k).BindEnd()
                Lists(k).SelectedIndex = Math.Min(k, Lists(k).Items.Count - 1)
                LoadStateUnits(Lists(k), UnitLists(k))
                Dim Selected As Integer = Lists(k).AFTListSelectedValue
                Dim Shown As Integer = Array.FindIndex(OutputData.ShownParameters, Function(p) p.PropertyIndex = Selected)
                If Shown > 0 Then UnitLists(k).AFTListSetSelectedItem(OutputData.ShownParameters(Shown).Units)
            Next
        End With
    End Sub

    ''' <summary>
    ''' A double-click on a parameter's header cell changes the units of that parameter's values.
    ''' </summary>
    Private Sub GRD_Output_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles GRD_Output.CellDoubleClick
        Dim Layout As Integer = If(InputMode = inputmodeEnum.inputmodeSingle, 0, 1)
        Dim Index As Integer
        If OutputData.RowColOrder(Layout) = rowcolEnum.rowcolColData Then
            If e.ColumnIndex <> 0 Then Exit Sub
            Index = e.RowIndex
        Else
            If e.RowIndex <> 0 Then Exit Sub
            Index = e.ColumnIndex
        End If
        If Index < 1 OrElse Index >= OutputData.ShownParameters.Length Then Exit Sub
        If Not PropOutputParams(OutputData.ShownParameters(Index).PropertyIndex).UsesUnits Then Exit Sub

        GRD_Output.CurrentCell = GRD_Output.Item(e.ColumnIndex, e.RowIndex)
        Dim UnitForm As New UnitChangeForm
        UnitForm.OutputParameter = OutputData.ShownParameters(Index)
        UnitForm.OutputParameterIndex = Index
        UnitForm.ObjType = 0
        UnitForm.ShowDialog()
    End Sub

    Friend Sub PrintOutput(ByVal Preview As Boolean)
        Dim Document As New DataGridViewPrintDoc(GRD_Output)
        If Preview Then
            Dim PreviewForm As New PrintPreviewForm(Document)
            PreviewForm.ShowDialog()
        Else
            Document.Print()
        End If
    End Sub

#End Region

#Region "Menus"

    Private Sub MNU_File_Open_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_File_Open.Click
        If CancelAction(True) Then Exit Sub
        OpenProjectDialog()
    End Sub

    Private Sub MNU_File_Recent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_File_Recent0.Click, MNU_File_Recent1.Click, MNU_File_Recent2.Click, MNU_File_Recent3.Click
        If CancelAction(True) Then Exit Sub
        Dim Index As Integer = Array.IndexOf(MNU_File_Recent, sender)
        InitializeProjectObjects()
        NewProject()
        ProjectPathName = LastFile(Index)
        ProjectName = IO.Path.GetFileNameWithoutExtension(ProjectPathName)
        OpenBuildFile(False)
    End Sub

    Private Sub MNU_File_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_File_Save.Click
        SaveProjectDialog()
    End Sub

    Private Sub MNU_File_SaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_File_SaveAs.Click
        SaveProjectAsDialog()
    End Sub

    Private Sub MNU_File_PrintSetup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_File_PrintSetup.Click
        PrintSetupDialog()
    End Sub

    Private Sub MNU_File_PrintFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_File_PrintFont.Click
        FontSelectDialog()
    End Sub

    Private Sub MNU_File_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_File_Print.Click, MNU_File_PrintPreview.Click
        Dim FormatForm As New PrintFormatForm
        FormatForm.FormatType = FormatEnum.print_
        If FormatForm.ShowDialog() <> DialogResult.OK Then Exit Sub
        If sender Is MNU_File_PrintPreview Then
            PrintOutput(True)
        Else
            Dim Accepted As Boolean
            PrintDialog(Accepted)
            If Accepted Then PrintOutput(False)
        End If
    End Sub

    Private Sub MNU_File_ExportOutput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_File_ExportOutput.Click
        ExportOutputDialog()
    End Sub

    Private Sub MNU_File_SaveOutput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_File_SaveOutput.Click
        SaveOutputDialog()
    End Sub

    Private Sub MNU_File_SaveOutputAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_File_SaveOutputAs.Click
        SaveOutputAsDialog()
    End Sub

    Private Sub MNU_File_Exit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_File_Exit.Click
        Close()
    End Sub

    Private Sub MNU_Tools_UnitPrefs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_Tools_UnitPrefs.Click
        ShowUnitPrefs()
        SetInputControls()
    End Sub

    Private Sub MNU_Tools_OutputControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_Tools_OutputControl.Click
        ShowOutputControl()
    End Sub

    Private Sub MNU_Help_Contents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_Help_Contents.Click
        GetHelp(Me)
    End Sub

    Private Sub MNU_Help_Support_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_Help_Support.Click
        ShowSupportForm()
    End Sub

    Private Sub MNU_Help_Order_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_Help_Order.Click
        ShowOrderForm()
    End Sub

    Private Sub MNU_Help_LatestRelease_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_Help_LatestRelease.Click
        ShowLatestRelease()
    End Sub

    Private Sub MNU_Help_HomePage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_Help_HomePage.Click
        ShowHomePage()
    End Sub

    Private Sub MNU_Help_MailToSupport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_Help_MailToSupport.Click
        MailToSupport()
    End Sub

    Private Sub MNU_Help_SystemInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_Help_SystemInfo.Click
        StartSysInfo()
    End Sub

    Private Sub MNU_Help_About_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_Help_About.Click
        ShowAboutForm()
    End Sub

#End Region

End Class
