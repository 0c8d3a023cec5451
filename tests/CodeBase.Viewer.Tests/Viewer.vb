' The viewer keeps its state in modules and one main window, so its tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the viewer as StartForm_Load does after its launch check (tests begin behind the check):
''' paths, file names, units, output parameters and INI controls, then the main window CPViewMain.
''' </summary>
Friend Module Viewer

    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "CodeBase.Viewer.Tests")
    Private Started As Boolean

    Friend Sub Start()
        If Not Started Then
            Started = True
            If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
            Directory.CreateDirectory(Folder)
            Environment.SetEnvironmentVariable("APPDATA", Folder)
            EXE_Mode = True
            EMPTY_VALUE = "None"
            SetVersionInfo()
            SetRegionalSettings()
            SetupGlobalPaths()
            SetInitialFileNames()
            SetUpUnitArray()
            SetUpOutputParamObjects()
            Read_INI_INIControls()
            MainForm = New CPViewMain
            MainForm.Show()
        End If
        InitializeProjectObjects()
        NewProject()
        MainForm.InputMode = inputmodeEnum.inputmodeSingle
        SetInputControls()
    End Sub

    ''' <summary>
    ''' Puts a pure fluid in the tree as the fluid dialog does (key MixKey(0, 0) and the fluid's
    ''' index) and lets the main window take it up.
    ''' </summary>
    Friend Sub SelectPureFluid(ByVal Name As String, ByVal IR As Integer)
        RemoveFluid()
        MainForm.TVW_ProjectFluids.Nodes.Add(MixKey(0, 0) & IR, Name)
        MainForm.FluidChanged()
    End Sub

    ''' <summary>
    ''' Chooses the two input properties and their values as a user does.
    ''' </summary>
    Friend Sub SetInputs(ByVal Mode As inputmodeEnum, ByVal Type1 As propertyEnum, ByVal Values1 As String(),
                         ByVal Type2 As propertyEnum, ByVal Values2 As String())
        With MainForm
            .InputMode = Mode
            .CMB_Property1.AFTListSetSelectedItem(CInt(Type1))
            LoadInputStateSelections(2, False)
            .CMB_Property2.AFTListSetSelectedItem(CInt(Type2))
            LoadStateUnits(.CMB_Property1, .CMB_Property1Units)
            LoadStateUnits(.CMB_Property2, .CMB_Property2Units)
            SetInputControls()
            For i As Integer = 0 To Values1.Length - 1
                .ValueBoxes(1)(i).Text = Values1(i)
            Next
            For i As Integer = 0 To Values2.Length - 1
                .ValueBoxes(2)(i).Text = Values2(i)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Calculate as CPViewWork.CalculateOutput runs it after its licence and Tornevia checks (tests
    ''' begin behind them): aliases, grid headers, the engine for the input mode, then the grid.
    ''' </summary>
    Friend Sub Calculate()
        Dim Work As Type = GetType(CPViewMain).Assembly.GetType("CodeBase.CPViewWork")
        Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        TransferAliasToFluidObject()
        With MainForm
            SetupGridHeaders(.InputMode)
            Dim Args() As Object
            Dim Name As String = "CalculateOutput_SinglePoint"
            If .InputMode = inputmodeEnum.inputmodeTwoPoints Then
                Name = "CalculateOutput_TwoPoints"
                Args = {.FluidType, .Property1Type, .Property1Value1, .Property1Value2, .Property1Units,
                        .Property2Type, .Property2Value1, .Property2Value2, .Property2Units, False}
            Else
                If .InputMode = inputmodeEnum.inputmode2ndRange Then Name = "CalculateOutput_Range"
                Args = {.FluidType, .Property1Type, .Property1Value1, .Property1Units,
                        .Property2Type, .Property2Value1, .Property2Units, False}
            End If
            Work.GetMethod(Name, Flags).Invoke(Nothing, Args)
            Assert.False(CBool(Args(Args.Length - 1)))
            LoadOutputGrid(.InputMode)
            SizeOutputGrid()
        End With
    End Sub

    ''' <summary>
    ''' The grid row of a shown output parameter, in the given units.
    ''' </summary>
    Friend Function OutputRow(ByVal Parameter As propertyEnum, ByVal Units As String) As Integer
        For i As Integer = 1 To OutputData.ShownParameters.Length - 1
            If OutputData.ShownParameters(i).PropertyIndex = Parameter Then
                OutputData.ShownParameters(i).Units = Units
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Answers the next file dialog as a user does: types the file name and clicks Open or Save.
    ''' </summary>
    Friend Function FileDialogAnswer(ByVal FileName As String) As Timer
        Dim Answer As New Timer With {.Interval = 100}
        Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        AddHandler Answer.Tick, Sub()
                                    For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        Dim Owner As Reflection.FieldInfo = Open.GetType().GetField("owner", Flags)
                                        Dim Dialog As FileDialog = If(Owner Is Nothing, Nothing, TryCast(Owner.GetValue(Open), FileDialog))
                                        If Dialog Is Nothing Then Continue For
                                        Answer.Stop()
                                        CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Dialog), ComboBox).Text = FileName
                                        CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(Dialog), Button).PerformClick()
                                    Next
                                End Sub
        Answer.Start()
        Return Answer
    End Function

    ''' <summary>
    ''' Answers each message box as a user does: reads its text into Messages and closes it.
    ''' </summary>
    Friend Function MessageAnswer(ByVal Messages As List(Of String)) As Timer
        Dim Answer As New Timer With {.Interval = 100}
        AddHandler Answer.Tick, Sub()
                                    For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        If Not Open.GetType().Name.Contains("MessageBox") Then Continue For
                                        Messages.Add(CStr(Open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Open)))
                                        Open.Close()
                                    Next
                                End Sub
        Answer.Start()
        Return Answer
    End Function

    Friend Function ReadLines(ByVal FileName As String) As String()
        Return File.ReadAllLines(FileName).Select(Function(l) l.Trim()).ToArray()
    End Function

End Module
