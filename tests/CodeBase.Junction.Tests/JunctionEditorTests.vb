Imports System.Reflection
Imports C1.Win.C1FlexGrid.Classic

' The weir and jet-pump junction editors, opened the way the host opens them (through
' JUNCTION.iCommonJunctionForm) on a junction of a small model: a weir J1 and a jet pump J2
' joined by pipes P1 (J2 to J1) and P2 (J1 to J2).
<Collection("model")>
Public Class JunctionEditorTests

    Public Sub New()
        SetRegionalSettings()
        SetUpUnitArray()
        ReDim ParameterData.PreferredUnits(NUM_UNITS)
        LoadUnitPrefDefaults()
        ReDim PipeObj(2)
        PipeObj(1) = New CPipe With {.Number = 1, .UpstreamJctIndex = 2, .DownstreamJctIndex = 1}
        PipeObj(2) = New CPipe With {.Number = 2, .UpstreamJctIndex = 1, .DownstreamJctIndex = 2}
        MaxPipeIndex = 2
        ReDim JctObj(2)
        JctObj(0) = New CJctCommon
        JctObj(1) = NewJunction(1, ArrowAPI.GlobalDeclarationsJunctionTypeEnum.WEIR)
        With JctObj(1).JWeir
            .NotchElevation = 5 : .NotchElevationUnits = "feet"
            .SurfacePressure = 1 : .SurfacePressureUnits = "atm"
        End With
        JctObj(2) = NewJunction(2, ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP)
        With JctObj(2).JJetPump
            .SupplyPressureType = SuppliedPressureTypeEnum.suppliedpressurePressure
            .SupplyPressure = 50 : .SupplyPressureUnits = "psia"
            .SupplyFlow = 100 : .SupplyFlowUnits = "gal/min"
        End With
        MaxJctIndex = 2
        For i As Integer = 1 To MaxJctIndex
            JctObj(i).SetConnectedPipes(True)
        Next
    End Sub

    Private Shared Function NewJunction(ByVal Number As Integer, ByVal JctType As Integer) As CJctCommon
        NewJunction = New CJctCommon With {.JctIndex = Number}
        NewJunction.InitializeJctType(JctType)
        NewJunction.Number = Number
        NewJunction.Name = "J" & Number
        NewJunction.Elevation = 10 : NewJunction.ElevationUnits = "feet"
    End Function

    Private Shared Function OpenEditor(Of T As {Form, New})(ByVal JctIndex As Integer) As T
        Dim Editor As New T
        With CType(CObj(Editor), JUNCTION.iCommonJunctionForm)
            .cCurrentJctIndex = JctIndex
            .cFormUsage = specwinUsageEnum.specwinUsageNormal
            .cSetupFormBeforeLoad()
        End With
        Editor.Show()
        Application.DoEvents()
        Return Editor
    End Function

    Private Shared Sub FillTable(ByVal Grid As C1FlexGridClassic, ParamArray Rows()() As Single)
        For Row As Integer = 1 To Rows.Length
            Grid.TextMatrix(Row, 1) = CStr(Rows(Row - 1)(0))
            Grid.TextMatrix(Row, 2) = CStr(Rows(Row - 1)(1))
        Next
    End Sub

    ' The refusal's message box is closed as soon as it shows.
    Private Shared Function MessageBoxCloser() As Timer
        MessageBoxCloser = New Timer With {.Interval = 100}
        AddHandler MessageBoxCloser.Tick, Sub()
                                              For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                                  If Open.GetType().Name.Contains("MessageBox") Then Open.Close()
                                              Next
                                          End Sub
        MessageBoxCloser.Start()
    End Function

    ' The grid's own editing steps, as a user's typing and moving off the cell run them.
    Private Shared Function GridStep(ByVal Grid As C1FlexGridClassic, ByVal Name As String, ParamArray Args() As Object) As Boolean
        Return CBool(GetType(C1FlexGridClassic).GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Grid, Args))
    End Function

    <Fact>
    Public Sub WeirEditor_OK_WritesTheEditedWeirTypeCrestAreaTableAndTransientTable()
        Using Editor As WeirForm = OpenEditor(Of WeirForm)(1), Closer As Timer = MessageBoxCloser()
            Editor.CMB_WeirType.SelectedIndex = Editor.CMB_WeirType.AFTListGetIndex(WeirTypeEnum.VNotchSharp)
            Editor.TXT_NotchElevation.Text = "7"
            Editor.TXT_ChannelWidth.Text = "12"
            Editor.OPT_UpstreamArea_Variable.Checked = True
            FillTable(Editor.GRD_UpstreamArea, {0, 10}, {5, 20})
            FillTable(Editor.GRD_TransientData_FirstTransient, {0, 1}, {10, 2})
            Editor.BTN_OK.PerformClick()
            Assert.Equal(DialogResult.OK, Editor.DialogResult)
        End Using
        With JctObj(1).JWeir
            Assert.Equal(WeirTypeEnum.VNotchSharp, .WeirType)
            Assert.Equal(7.0F, .NotchElevation)
            Assert.Equal(12.0F, .ChannelWidth)
            Assert.Equal(1, .UseUpstreamAreaData)
            Assert.Equal(2, .UpstreamAreaData.NumDataPoints)
            Assert.Equal(20.0F, .UpstreamAreaData.YValue(2, 1))
            Assert.Equal(2, .TransientData(0).NumDataPoints)
            Assert.Equal(10.0F, .TransientData(0).XValue(2))
        End With
    End Sub

    <Fact>
    Public Sub WeirEditor_OK_WritesTheTransientInitiationThatTheWeirsGridShows()
        Using Editor As WeirForm = OpenEditor(Of WeirForm)(1), Closer As Timer = MessageBoxCloser()
            Editor.OPT_StartTransient_Single.Checked = True
            Editor.BTN_OK.PerformClick()
        End Using
        Dim Grid As New C1FlexGridClassic
        JctObj(1).JWeir.FillJctTypeGrid(Grid, JctObj(1))
        Assert.Contains("Single Event", From Row In Enumerable.Range(0, Grid.Rows) From Col In Enumerable.Range(0, Grid.Cols) Select Grid.TextMatrix(Row, Col))
    End Sub

    <Fact>
    Public Sub WeirEditor_AreaGridRefusesNonNumericText_AndTakesANumber()
        Using Editor As WeirForm = OpenEditor(Of WeirForm)(1), Closer As Timer = MessageBoxCloser()
            Editor.OPT_UpstreamArea_Variable.Checked = True
            Dim Grid As C1FlexGridClassic = Editor.GRD_UpstreamArea
            Assert.True(GridStep(Grid, "StartEditing", 1, 2, "abc"))
            Assert.False(GridStep(Grid, "FinishEditing"))
            Assert.Equal("", Grid.TextMatrix(1, 2))
            Grid.Editor.Text = "12.5"
            Assert.True(GridStep(Grid, "FinishEditing"))
            Assert.Equal("12.5", Grid.TextMatrix(1, 2))
        End Using
    End Sub

    <Fact>
    Public Sub WeirEditor_ShowGraph_GraphsTheFirstTransientTablesPoints()
        Using Editor As WeirForm = OpenEditor(Of WeirForm)(1)
            Editor.TAB_Transient.TabVisible = True
            Editor.TAB_Specs.SelectedTab = Editor.TAB_Transient
            FillTable(Editor.GRD_TransientData_FirstTransient, {0, 1}, {10, 2}, {20, 4})
            Editor.BTN_ShowGraph_FirstTransient.PerformClick()
            Dim Graph As QuickGraphForm = Application.OpenForms.OfType(Of QuickGraphForm)().Single()
            Assert.Equal(3, Graph.GRA_Curve.Series(0).Points.Count)
            Assert.Equal(4.0, Graph.GRA_Curve.Series(0).Points(2).Values(0))
            Graph.Close()
        End Using
    End Sub

    <Fact>
    Public Sub WeirEditor_TabChange_MarksTheOptionalTabWhenASpecialConditionIsSet()
        Using Editor As WeirForm = OpenEditor(Of WeirForm)(1)
            Editor.OPT_SpecialCondition_IgnoreWeir.Checked = True
            Editor.TAB_Specs.SelectedTab = Editor.TAB_Notes
            Assert.Equal(4, Editor.TAB_Optional.ImageIndex)
        End Using
    End Sub

    ' An infinite downstream area forces the elevations the same and has no downstream pipe; a
    ' finite area chosen after it gives both back.
    <Fact>
    Public Sub WeirEditor_FiniteDownstreamAreaAfterInfinite_EnablesTheElevationCheckAndShowsTheDownstreamPipe()
        Using Editor As WeirForm = OpenEditor(Of WeirForm)(1)
            Editor.OPT_DownstreamArea_Infinite.Checked = True
            Assert.False(Editor.CHK_ElevationSame.Enabled)
            Assert.Equal("None", Editor.LBL_ConnectedPipe_Downstream.Text)
            Editor.OPT_DownstreamArea_Constant.Checked = True
            Assert.True(Editor.CHK_ElevationSame.Enabled)
            Assert.Equal("2", Editor.LBL_ConnectedPipe_Downstream.Text)
        End Using
    End Sub

    ' A weir with one pipe and a downstream area lacks a pipe connection.
    <Fact>
    Public Sub WeirEditor_StatusTab_ListsTheUndefinedItems()
        PipeObj(1).DownstreamJctIndex = 0
        JctObj(1).SetConnectedPipes(True)
        Using Editor As WeirForm = OpenEditor(Of WeirForm)(1)
            Editor.TAB_Specs.SelectedTab = Editor.TAB_Status
            Assert.True(Editor.LST_Undefined.AFTListGetIndex("Pipe Connections") >= 0)
            Assert.Equal(-1, Editor.LST_Undefined.SelectedIndex)
        End Using
    End Sub

    ' Enter in a cell's text box ends the edit in the grid; the dialog stays open.
    <Fact>
    Public Sub WeirEditor_EnterInAnAreaCell_EndsTheEditNotTheDialog()
        Using Editor As WeirForm = OpenEditor(Of WeirForm)(1)
            Editor.OPT_UpstreamArea_Variable.Checked = True
            Dim Grid As C1FlexGridClassic = Editor.GRD_UpstreamArea
            Assert.True(GridStep(Grid, "StartEditing", 1, 2, "10"))
            Dim Box As Control = Grid.Editor
            Dim Enter As Message = Message.Create(Box.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
            If Box.PreProcessControlMessage(Enter) <> PreProcessControlState.MessageProcessed Then
                GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Box, New Object() {Enter})
            End If
            Assert.Equal(DialogResult.None, Editor.DialogResult)
            Assert.Equal("10", Grid.TextMatrix(1, 2))
        End Using
    End Sub

    ' A units list takes no typed text: what is typed over it is not saved as the units.
    <Fact>
    Public Sub WeirEditor_OK_KeepsUnitsTypedOverTheList()
        Using Editor As WeirForm = OpenEditor(Of WeirForm)(1), Closer As Timer = MessageBoxCloser()
            Editor.CMB_NotchElevation.Text = "200"
            Editor.BTN_OK.PerformClick()
        End Using
        Assert.Equal("feet", JctObj(1).JWeir.NotchElevationUnits)
    End Sub

    <Fact>
    Public Sub WeirEditor_OK_WritesTheChosenIconSize()
        Using Editor As WeirForm = OpenEditor(Of WeirForm)(1), Closer As Timer = MessageBoxCloser()
            Editor.CHK_DefaultIconSize.CheckState = CheckState.Unchecked
            Assert.Equal("32", Editor.CMB_IconSize.Text)
            Editor.CMB_IconSize.SelectedIndex = Editor.CMB_IconSize.AFTListGetIndex(48)
            Editor.BTN_OK.PerformClick()
        End Using
        Assert.Equal(48, JctObj(1).ImageSize)
    End Sub

    ' An initial pressure given as a head (feet) or as a pressure (psia): each editor checks its
    ' option, whose unit list holds those units, and shows the value; OK keeps value and units.
    <Theory>
    <InlineData(1, "feet", 20.0F)>
    <InlineData(1, "psia", 30.0F)>
    <InlineData(2, "feet", 20.0F)>
    <InlineData(2, "psia", 30.0F)>
    Public Sub JunctionEditor_ShowsTheInitialPressureAsHeadOrPressure_AndOKKeepsIt(ByVal JctIndex As Integer, ByVal Units As String, ByVal Value As Single)
        JctObj(JctIndex).InitialPressure = Value : JctObj(JctIndex).InitialPressureUnits = Units
        Using Editor As Form = If(JctIndex = 1, CType(OpenEditor(Of WeirForm)(1), Form), OpenEditor(Of JetPumpForm)(2)), Closer As Timer = MessageBoxCloser()
            With CType(CObj(Editor), JUNCTION.iCommonJunctionForm)
                Assert.Equal(Units = "feet", .cOPT_InitialPressureHead.Checked)
                Assert.Equal(Units, .cCMB_InitialPressureUnits.Text)
                Assert.Equal(CStr(Value), .cTXT_InitialPressure.Text)
            End With
            CType(Editor.AcceptButton, Button).PerformClick()
            Assert.Equal(DialogResult.OK, Editor.DialogResult)
        End Using
        Assert.Equal(Value, JctObj(JctIndex).InitialPressure)
        Assert.Equal(Units, JctObj(JctIndex).InitialPressureUnits)
    End Sub

    ' Supply pressure units that are not in the list of its type (a head in psia) are not found:
    ' the value is not shown against the list's first units.
    <Fact>
    Public Sub JetPumpEditor_ShowsNoSupplyPressureWhoseUnitsAreNotInTheList()
        JctObj(2).JJetPump.SupplyPressureType = SuppliedPressureTypeEnum.suppliedpressureHead
        Using Editor As JetPumpForm = OpenEditor(Of JetPumpForm)(2)
            Assert.Equal("", Editor.TXT_SupplyPressure.Text)
        End Using
    End Sub

    <Fact>
    Public Sub JetPumpEditor_OK_WritesTheEditedSupplyData()
        Using Editor As JetPumpForm = OpenEditor(Of JetPumpForm)(2)
            Editor.OPT_SupplyFlowType_Mass.Checked = True
            Editor.TXT_SupplyFlow.Text = "250"
            Editor.TXT_SupplyPressure.Text = "75"
            Editor.BTN_OK.PerformClick()
            Assert.Equal(DialogResult.OK, Editor.DialogResult)
        End Using
        With JctObj(2).JJetPump
            Assert.Equal(SuppliedFlowTypeEnum.suppliedflowMass, CType(.SupplyFlowType, SuppliedFlowTypeEnum))
            Assert.Equal(250.0F, .SupplyFlow)
            Assert.Equal(75.0F, .SupplyPressure)
        End With
    End Sub

    ' A supply flow that is not above zero is refused: OK keeps the editor open, the model unchanged.
    <Fact>
    Public Sub JetPumpEditor_OK_RefusesASupplyFlowOfZero()
        Using Editor As JetPumpForm = OpenEditor(Of JetPumpForm)(2), Closer As Timer = MessageBoxCloser()
            Editor.TXT_SupplyFlow.Text = "0"
            Editor.BTN_OK.PerformClick()
            Assert.NotEqual(DialogResult.OK, Editor.DialogResult)
        End Using
        Assert.Equal(100.0F, JctObj(2).JJetPump.SupplyFlow)
    End Sub
End Class
