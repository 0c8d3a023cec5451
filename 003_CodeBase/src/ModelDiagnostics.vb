' Runs a fixed set of checks on the loaded model's settings, pipes and junctions, and shows the
' results as a grouped tree with rows colored by impact. When the form is shown, it starts a
' background worker. The worker's DoWork runs every check through Run_Diagnostic into
' DiagnosticGridList, then hands tree building to the UI thread through Invoke, and
' RunWorkerCompleted finishes the tree's init and column sizing. The checks that read output share
' the transient output file: OpenTransFile opens it on demand, and CloseTransFile closes it at the
' end only if this form opened it. Closing while the worker runs requests cancellation and defers
' the close until the worker completes. Option Compare Text makes every string comparison here
' case-insensitive, including the "None" tests and the impact-text matching in the cell style
' handler.
Option Compare Text

Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.ViewInfo

Public Class ModelDiagnostics

#Region "Variables"

    ''' <summary>
    ''' Results collected by RunTests, keyed by top-level group. LoadDataIntoTreeView reads them
    ''' back by key and asks this list for each group's highest impact.
    ''' </summary>
    Friend DiagnosticGridList As New SourceList
    ''' <summary>
    ''' Created in the Shown handler rather than here, so it is Nothing until the form is first
    ''' shown; FormClosing checks for that.
    ''' </summary>
    Private WithEvents RunTestsBackgroundWorker As BackgroundWorker
    ''' <summary>
    ''' True only when OpenTransFile opened the output file itself, so CloseTransFile leaves alone a
    ''' file that was already open.
    ''' </summary>
    Private Property OutFileWasClosed As Boolean = False
    ''' <summary>
    ''' Set when the user tries to close while tests run; RunWorkerCompleted then closes the form
    ''' once the worker has stopped.
    ''' </summary>
    Private CloseRequested As Boolean = False

#End Region

#Region "Enums"

    ''' <summary>
    ''' Second-level label of a diagnostic row, shown in the Data Source column through
    ''' GetDiagnosticSourceTextFromEnum.
    ''' </summary>
    Friend Enum DiagnosticSourceEnum As Integer
        ViscosityModel = 0
        SystemData = 1
        FluidData = 2
        Tolerance = 3
        TransientSolverControl = 4
        Advanced = 5
        NFPAConfiguration = 6
        SteadyOutput = 7
        Pipemodel = 8
        FittingsLosses = 9
        PipesOptional = 10
        AssignedPressure = 11
        AssignedFlow = 12
        TeeWye = 13
        ControlValve = 14
        CheckValve = 15
        VolumeBalance = 16
        Weir = 17
        AnyResistanceCurve = 18
        TransientOutput = 19
        Pump = 20
        VacuumBreaker = 21
        SolutionControlGeneral = 22
    End Enum

    ''' <summary>
    ''' Severity attached to a result. Run_Diagnostic assigns None to tests that did not trigger and
    ''' Unknown when required output is unavailable; the cell style handler colors rows by the text
    ''' form of these values.
    ''' </summary>
    Friend Enum ImpactEnum As Integer
        NA = 0
        None = 1
        Unknown = 2
        Low = 3
        Medium = 4
        High = 5
        Severe = 6
    End Enum

    ''' <summary>
    ''' Top-level groups of the result tree; each key in DiagnosticGridList becomes one parent node.
    ''' </summary>
    Friend Enum MainSourceNodesEnum As Integer
        SolutionControl = 0
        SystemProperties = 1
        TransientControl = 2
        SectionPipes = 3
        UserOptionsGeneral = 4
        Pipes = 5
        Junctions = 6
    End Enum

#End Region

#Region "CheckForErrors"

    ''' <summary>
    ''' called from button event in mainform
    ''' </summary>
    Private Sub ModelDiagnostics_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The form stays hidden during the model check; when the model is undefined, only the
        ' message appears before the form disposes itself.
        Visible = False
        If CheckAllDefined(False) Then
            SetFonts(Me)
            SetFormStyles(Me, 0)
            AddOrRemoveControlBox(Me, True)
        Else
            ShowMessage("The model must be defined before running Model Diagnostics.", MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            ' The form disposes itself after the message rather than going on to the results view.
            Dispose(True)
        End If
    End Sub

    Private Sub ModelDiagnostics_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' The worker supports cancellation so FormClosing can stop a run; Run_Diagnostic, the
        ' object loops and the tree loading all poll CancellationPending.
        RunTestsBackgroundWorker = New BackgroundWorker()
        RunTestsBackgroundWorker.WorkerSupportsCancellation = True
        ' The progress panel stays up until RunWorkerCompleted hides it.
        ProgressPanel1.Show()
        RunTestsBackgroundWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread: first every test, then tree setup and loading. Controls must be
    ''' touched through Invoke, which is why SetUpTreeView and each node append are sent to the UI
    ''' thread.
    ''' </summary>
    Private Sub RunTestsBackgroundWorker_RunWorkerAsync() Handles RunTestsBackgroundWorker.DoWork
        RunTests()
        ' DoWork runs on a thread-pool thread, so the Invoke branch is taken here; the direct
        ' branch covers a call made on the UI thread.
        If Me.InvokeRequired Then
            Me.Invoke(Sub() ProgressPanel1.Description = "Loading Test Data...")
            Me.Invoke(Sub() SetUpTreeView())
        Else
            ProgressPanel1.Description = "Loading Test Results..."
            SetUpTreeView()
        End If

        ' Called on the worker thread; it sends each node append to the UI thread itself, and the
        ' tree stays in its BeginInit state until FormatTreeView calls EndInit.
        LoadDataIntoTreeView()
    End Sub

    ''' <summary>
    ''' Raised on the UI thread after DoWork returns, also after a cancelled run, so the tree is
    ''' finished and the panel hidden before any deferred close.
    ''' </summary>
    Private Sub RunTestsBackgroundWorkder_RunWorkerCompleted() Handles RunTestsBackgroundWorker.RunWorkerCompleted
        FormatTreeView()
        ProgressPanel1.Hide()
        ' The worker is no longer busy by now, so this second Close passes FormClosing without
        ' being cancelled again.
        If CloseRequested Then
            Me.Close()
        End If
    End Sub

#End Region

#Region "Utility Functions"

    ''' <summary>
    ''' Opens the transient output file only when the model has output and the file is not already
    ''' open, and records that this form opened it. Returns whether the file is open afterwards, so
    ''' a file opened elsewhere also counts as available.
    ''' </summary>
    Private Function OpenTransFile() As Boolean
        'Open Transient Output File
        If OutputData.IsThereOutput <> 0 AndAlso Not TransOutFile.FileIsOpen Then
            TransOutFile.OpenFile(False, -1, False)
            OutFileWasClosed = True
        End If
        Return TransOutFile.FileIsOpen
    End Function

    ''' <summary>
    ''' Closes the output file only when OpenTransFile opened it, leaving a file opened by other
    ''' code as it was.
    ''' </summary>
    Private Sub CloseTransFile()
        If TransOutFile.FileIsOpen AndAlso OutFileWasClosed Then
            TransOutFile.CloseFile(False)
        End If
    End Sub

    ''' <summary>
    ''' Records one result in DiagnosticGridList, with DiagnosticTestResult as the test's outcome.
    ''' When the outcome is False, the stored entry keeps the reset defaults (result False, impact
    ''' None, empty details and object name), and the passed impact, details and object name are
    ''' dropped. For example, a pipe whose friction model is Absolute still adds a False/None entry
    ''' under Pipes rather than nothing.
    ''' </summary>
    Private Sub Run_Diagnostic(ByRef DiagnosticTestResult As Boolean, ByVal MainNode As MainSourceNodesEnum,
                               ByVal SecondNode As DiagnosticSourceEnum, ByVal DiagnosticName As String,
                               ByVal DiagnosticDetails As String, ByVal DiagnosticImpact As ImpactEnum,
                               ByVal OutputRequired As Boolean, Optional ByVal ObjNameNumber As String = "")
        ' After cancellation, every remaining call returns here without adding an entry, though
        ' its test function has already been evaluated as an argument.
        If RunTestsBackgroundWorker.CancellationPending Then
            Exit Sub
        End If
        'Run Diagnostic
        Dim DiagnosticTestDetails As String
        Dim DiagnosticTestImpact As ImpactEnum
        Dim DiagnosticTestNameAndNumber As String
        Dim DiagnosticTestTestResult As Boolean
        ' Starts from the not-triggered state so a test that did not trigger stores None impact
        ' and blank details.
        ResetTestResults(DiagnosticTestTestResult, DiagnosticTestImpact, DiagnosticTestDetails, DiagnosticTestNameAndNumber)

        If DiagnosticTestResult Then
            DiagnosticTestTestResult = DiagnosticTestResult
            DiagnosticTestImpact = DiagnosticImpact
            DiagnosticTestDetails = DiagnosticDetails
            DiagnosticTestNameAndNumber = ObjNameNumber
        End If

        ' And evaluates both operands, so OpenTransFile runs on every call, not only for output
        ' tests. When output is required but the file cannot be opened, the entry is marked
        ' Unknown with an explanatory detail; the output tests themselves return False in that
        ' case.
        If OutputRequired And Not OpenTransFile() Then
            DiagnosticTestImpact = ImpactEnum.Unknown
            DiagnosticTestDetails = "No output to test."
        End If

        ' The entry is filed under MainNode, while SecondNode stays on the entry for the Data
        ' Source column.
        DiagnosticGridList.Add(MainNode,
                               New DiagnosticInfo(SecondNode, DiagnosticName, DiagnosticTestTestResult,
                                                  DiagnosticTestImpact, DiagnosticTestDetails, DiagnosticTestNameAndNumber))
    End Sub

    ''' <summary>
    ''' Runs every diagnostic in a fixed order: solution control, then system properties and
    ''' options, then six checks per pipe and two per junction, and finally releases the output
    ''' file. Defaults are loaded once and shared by the comparison tests.
    ''' </summary>
    Private Sub RunTests()

        'General Solution Control
        Dim SolutionDataDefaults As CSolutionControl
        ' Fills a fresh set of default solution settings; the modified-from-default tests compare
        ' the live SolutionData against it.
        LoadSolutionCtrlPrefDefaults(SolutionDataDefaults)

        Run_Diagnostic(DIAG_Gen_UnusualToleranceValues(), MainSourceNodesEnum.SolutionControl, DiagnosticSourceEnum.Tolerance,
                       "Unusual tolerance values?",
                       "A solution Tolerance has an unusual value - Relative Tolerance >= 0.01 or Absolute Tolerance >= 0.1",
                       ImpactEnum.High, False)

        Run_Diagnostic(DIAG_Gen_RelaxationToleranceSameOrder(), MainSourceNodesEnum.SolutionControl, DiagnosticSourceEnum.Tolerance,
                       "Relaxation on order of Tolerance?",
                       "Pressure or Flow Relative Tolerance is within one order of magnitude of its associated relaxation.",
                       ImpactEnum.Severe, False)

        Run_Diagnostic(DIAG_Gen_PressureTolerance(SolutionDataDefaults), MainSourceNodesEnum.SolutionControl, DiagnosticSourceEnum.Tolerance,
                       "Pressure Tolerance modified?",
                       "The Pressure Tolerance is not Relative or the relative tolerance value has been modified from the default.",
                       ImpactEnum.Medium, False)

        Run_Diagnostic(DIAG_Gen_FlowTolerance(SolutionDataDefaults), MainSourceNodesEnum.SolutionControl, DiagnosticSourceEnum.Tolerance,
                       "Flow Tolerance modified?",
                       "The Flow Tolerance is not Relative or the relative tolerance value has been modified from the default.",
                       ImpactEnum.Medium, False)

        Run_Diagnostic(DIAG_Gen_TemperatureTolerance(SolutionDataDefaults), MainSourceNodesEnum.SolutionControl, DiagnosticSourceEnum.Tolerance,
                       "Temperature/Enthalpy Tolerance modified?",
                       "The Temperature/Enthalpy Tolerance is not Relative or the relative tolerance value has been modified from the default.",
                       ImpactEnum.Medium, False)

        Run_Diagnostic(DIAG_Gen_RelaxationModified(), MainSourceNodesEnum.SolutionControl, DiagnosticSourceEnum.SolutionControlGeneral,
                       "Relaxation Modified?", "Relaxation is not Automatic.", ImpactEnum.Low, False)

        Run_Diagnostic(DIAG_Gen_IterationLimitsModified(SolutionDataDefaults), MainSourceNodesEnum.SolutionControl,
                       DiagnosticSourceEnum.SolutionControlGeneral, "Iteration Limits Modified?",
                       "An Iteration Limit has been modified from its default.", ImpactEnum.Low, False)

        Run_Diagnostic(DIAG_Gen_MatrixMethodNotGaussian(), MainSourceNodesEnum.SolutionControl, DiagnosticSourceEnum.SolutionControlGeneral,
                       "Matrix Method Modified?",
                       "The selected Matrix Method is anything other than Gaussian Elimination.", ImpactEnum.Low, False)

        Run_Diagnostic(DIAG_Gen_TemperatureLimitsImposed(), MainSourceNodesEnum.SolutionControl, DiagnosticSourceEnum.SolutionControlGeneral,
                       "Temperature Limits Imposed?",
                       "A Temperature Limit has been entered.",
                       ImpactEnum.High, False)

        Run_Diagnostic(DIAG_Gen_AdvancedParametersModified(SolutionDataDefaults), MainSourceNodesEnum.SolutionControl, DiagnosticSourceEnum.Advanced,
                       "Advanced Parameters Modified?",
                       "Any Advanced Parameter has been modified from the default.", ImpactEnum.Severe, False)

        Run_Diagnostic(DIAG_Gen_HeatTransferSectioningModified(SolutionDataDefaults), MainSourceNodesEnum.SolutionControl, DiagnosticSourceEnum.Advanced,
                       "Heat Transfer Sectioning modified?",
                       "Heat exchanger or pipe thermal sectioning has been modified from the default.", ImpactEnum.Medium, False)

        'General System Properties/Fluid Data
        Run_Diagnostic(DIAG_Gen_ViscosityModelNotNewtonian(), MainSourceNodesEnum.SystemProperties, DiagnosticSourceEnum.ViscosityModel,
                       "Non-Newtonian Viscosity Model?",
                       "The fluid Viscosity Model is anything other than Newtonian.", ImpactEnum.Low, False)

        'Options
        Run_Diagnostic(DIAG_Gen_NFPAEnabled(), MainSourceNodesEnum.UserOptionsGeneral, DiagnosticSourceEnum.NFPAConfiguration,
                       "NFPA enabled?", "NFPA has been enabled.", ImpactEnum.Low, False)

        Dim SystemDataDefaults As SystemProperties
        ' Default system properties for the environmental, Reynolds number and laminar correction
        ' comparisons.
        LoadSysDataDefaults(SystemDataDefaults)

        Run_Diagnostic(DIAG_Gen_EnvironmentalPropertiesModified(SystemDataDefaults), MainSourceNodesEnum.SystemProperties, DiagnosticSourceEnum.SystemData,
                       "Environmental Properties modified?",
                       "Ambient Pressure, Gravitational Acceleration, or Standard Conditions have been changed from the defaults.", ImpactEnum.Low, False)

        Run_Diagnostic(DIAG_Gen_TransitionReynoldsNumbersModified(SystemDataDefaults), MainSourceNodesEnum.SystemProperties, DiagnosticSourceEnum.SystemData,
                       "Transition Reynolds Numbers modified?",
                       "The laminar and turbulent transition Reynolds numbers have been changed from the defaults.", ImpactEnum.Medium, False)

        Run_Diagnostic(DIAG_Gen_LaminarAndNonNewtonianCorrectionsModified(SystemDataDefaults), MainSourceNodesEnum.SystemProperties,
                       DiagnosticSourceEnum.SystemData, "Laminar and Non-Newtonian Corrections modified?",
                       "The Laminar and Non-Newtonian Correction method or losses it is applied to has been changed from the defaults.",
                       ImpactEnum.High, False)

        Dim PipeNameAndNumber As String
        ' Pipe indices run from 1 through MaxPipeIndex inclusive, and cancellation is checked once
        ' per pipe before its six tests.
        For PipeIndex = 1 To MaxPipeIndex
            If RunTestsBackgroundWorker.CancellationPending Then
                Exit For
            End If
            With PipeObj(PipeIndex)
                ' The pipe's display label is passed with every test so that a triggered entry can
                ' list it under the test row.
                PipeNameAndNumber = .NumberAndName(True, 1, False)
                Run_Diagnostic(DIAG_Pipe_FrictionModelNotAbsolute(PipeIndex), MainSourceNodesEnum.Pipes, DiagnosticSourceEnum.Pipemodel,
                               "Friction model not Absolute?",
                               "The following pipes have a Friction Model other than Absolute Roughness.", ImpactEnum.Medium, False, PipeNameAndNumber)

                Run_Diagnostic(DIAG_Pipe_UserSpecifiedSizeUsed(PipeIndex), MainSourceNodesEnum.Pipes, DiagnosticSourceEnum.Pipemodel,
                               "User specified size?", "The following pipes use a User Specified Material.",
                               ImpactEnum.Low, False, PipeNameAndNumber)

                Run_Diagnostic(DIAG_Pipe_UnusualDimensions(PipeIndex), MainSourceNodesEnum.Pipes, DiagnosticSourceEnum.Pipemodel,
                               "Unusual pipe dimensions?",
                               "The following pipes have an unusual geometry. (Length < 0.5 ft or Diameter < 1"" or Diameter > 50% Length)",
                               ImpactEnum.High, False, PipeNameAndNumber)

                Run_Diagnostic(DIAG_Pipe_UnusualDesignFactors(PipeIndex), MainSourceNodesEnum.Pipes, DiagnosticSourceEnum.PipesOptional,
                               "Unusual Design Factors?",
                               "The following pipes have Design Factors less than 0.5 or greater than 5.", ImpactEnum.High, False, PipeNameAndNumber)

                ' The last two pipe checks read steady results from the output file and pass
                ' OutputRequired as True, so without output they are recorded as Unknown.
                Run_Diagnostic(DIAG_PipeSteadyOutput_LaminarCorrectionsUsed(PipeIndex), MainSourceNodesEnum.Pipes, DiagnosticSourceEnum.SteadyOutput,
                               "Laminar corrections enabled and laminar flow exists?",
                               "The following pipes have laminar or transitional flow and a Laminar Correction has been enabled. Laminar corrections may have been applied.",
                               ImpactEnum.High, True, PipeNameAndNumber)

                Run_Diagnostic(DIAG_PipeSteadyOutput_NegativeAbsolutePressuresExist(PipeIndex), MainSourceNodesEnum.Pipes, DiagnosticSourceEnum.SteadyOutput,
                               "Negative absolute pressures exist?",
                               "The following pipes have steady pressures below zero absolute.", ImpactEnum.Medium, True, PipeNameAndNumber)
            End With
        Next

        Dim JctNameAndNumber As String
        ' Same pattern as the pipe loop, with indices 1 through MaxJctIndex and cancellation
        ' checked per junction.
        For JCTIndex = 1 To MaxJctIndex
            If RunTestsBackgroundWorker.CancellationPending Then
                Exit For
            End If
            With JctObj(JCTIndex)
                JctNameAndNumber = .NumberAndName(True, 1, False)
                Run_Diagnostic(DIAG_Jct_DetailedTeesUsed(JCTIndex), MainSourceNodesEnum.Junctions,
                               DiagnosticSourceEnum.TeeWye, "Detailed Tees in use?",
                               "The following Tees are using the Detailed loss model.", ImpactEnum.Low, False, JctNameAndNumber)

                Run_Diagnostic(DIAG_Jct_CheckValvePositiveCloseVelocity(JCTIndex), MainSourceNodesEnum.Junctions,
                               DiagnosticSourceEnum.CheckValve, "Forward Velocity to close positive?",
                               "The following Check Valves or Combined Check Valve/Pumps have a positive forward velocity to close.",
                               ImpactEnum.Medium, False, JctNameAndNumber)
            End With
        Next

        ' Reached after both loops, also when a loop exits on cancellation, so the output file
        ' opened during the tests is released.
        CloseTransFile()
    End Sub

    ''' <summary>
    ''' Puts a result back in the not-triggered state: False, None impact and empty strings.
    ''' </summary>
    Private Sub ResetTestResults(ByRef TestResult As Boolean, ByRef ImpactOfTest As ImpactEnum, ByRef DiagnosticDetails As String,
                                 Optional ByRef ObjectNameAndNumber As String = "")

        TestResult = False
        ImpactOfTest = ImpactEnum.None
        DiagnosticDetails = ""
        ObjectNameAndNumber = ""
    End Sub

#End Region

#Region "Data Grid Setup"

    ''' <summary>
    ''' Adds the five columns by name and locks them against sorting, editing, focus, moving and
    ''' filtering. BeginInit here is paired with the EndInit in FormatTreeView. The cell style
    ''' handler reads cells by these names, and the node value arrays fill the columns in this
    ''' order.
    ''' </summary>
    Private Sub SetUpTreeView()
        'Setup data grid columns
        TREE_Diagnostics.BeginInit()

        'Setup data grid columns
        TREE_Diagnostics.Columns.AddVisible("Data Source")
        TREE_Diagnostics.Columns.AddVisible("Diagnostic Description")
        TREE_Diagnostics.Columns.AddVisible("Result")
        TREE_Diagnostics.Columns.AddVisible("Potential Impact")
        TREE_Diagnostics.Columns.AddVisible("Diagnostic Details")

        'User cannot change grid settings
        'NOTE: Findings grid cannot be read-only because we do want to allow the column to be resized
        TREE_Diagnostics.OptionsSelection.UseIndicatorForSelection = False
        TREE_Diagnostics.OptionsSelection.EnableAppearanceFocusedRow = False
        TREE_Diagnostics.OptionsView.ShowIndicator = False

        Dim TreeListColumn As TreeListColumn
        For Each TreeListColumn In TREE_Diagnostics.Columns
            With TreeListColumn
                .OptionsColumn.AllowSort = False
                .OptionsColumn.AllowEdit = False
                .OptionsColumn.AllowFocus = False
                .OptionsColumn.AllowMove = False
                .OptionsColumn.AllowMoveToCustomizationForm = False
                .OptionsFilter.AllowFilter = False
            End With
        Next
    End Sub

    ''' <summary>
    ''' Thin wrapper so that node creation can be passed to Invoke as a lambda from the worker
    ''' thread; a Nothing parent adds a root node.
    ''' </summary>
    Private Function AppendNodeToTree(ByRef NewNodeData As Object(), ByRef ParentNode As TreeListNode) As TreeListNode
        Return TREE_Diagnostics.AppendNode(NewNodeData, ParentNode)
    End Function

    Private Sub ExpandTreeNode(ByRef NodeToExpand As TreeListNode)
        NodeToExpand.Expand()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after loading. AutoWidth is turned off so BestFitColumns can size each
    ''' column to its content, and EndInit closes the BeginInit from SetUpTreeView.
    ''' </summary>
    Private Sub FormatTreeView()
        TREE_Diagnostics.OptionsView.AutoWidth = False
        TREE_Diagnostics.EndInit()
        TREE_Diagnostics.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Builds one root node per group, one child per recorded test and one grandchild per attached
    ''' object name. It runs on the worker thread, so every tree change goes through Invoke, and a
    ''' pending cancellation stops it before the next group.
    ''' </summary>
    Private Sub LoadDataIntoTreeView()

        For Each ListEntry As KeyValuePair(Of MainSourceNodesEnum, List(Of DiagnosticInfo)) In DiagnosticGridList
            If RunTestsBackgroundWorker.CancellationPending Then Exit For

            Dim MainNodeEnum As MainSourceNodesEnum
            Dim DiagnosticInfoList As List(Of DiagnosticInfo)
            MainNodeEnum = ListEntry.Key
            DiagnosticInfoList = ListEntry.Value
            Dim ParentNode As TreeListNode
            ParentNode = Nothing
            Dim NodeData() As Object
            If DiagnosticInfoList IsNot Nothing Then
                ' Values fill columns in order, so the group row shows its name under Data Source
                ' and the group's highest impact under Potential Impact, with Description and
                ' Result blank. That impact text is what colors the group row in the cell style
                ' handler.
                NodeData = New Object(3) {GetMainSourceTextFromEnum(MainNodeEnum), "", "",
                                          GetImpactTextFromEnum(DiagnosticGridList.GetHighestImpact(MainNodeEnum))}
            End If
            Dim MainNode As TreeListNode
            MainNode = Invoke(Function() AppendNodeToTree(NodeData, ParentNode))

            If DiagnosticInfoList IsNot Nothing Then
                For Each SubList In DiagnosticInfoList
                    Dim SubNode As TreeListNode
                    ' A test with Unknown impact shows N/A as its result, because the stored False
                    ' does not come from an actual check.
                    If SubList.Impact <> ImpactEnum.Unknown Then
                        NodeData = New Object(4) {GetDiagnosticSourceTextFromEnum(SubList.DiagnosticSource), SubList.DiagnosticTest, SubList.DiagnosticResult,
                                                  GetImpactTextFromEnum(SubList.Impact), SubList.ResultsDetails}
                    Else
                        NodeData = New Object(4) {GetDiagnosticSourceTextFromEnum(SubList.DiagnosticSource), SubList.DiagnosticTest, "N/A",
                                                  GetImpactTextFromEnum(SubList.Impact), SubList.ResultsDetails}
                    End If
                    ' Each test row holds the source label, description, Boolean result, impact
                    ' text and details, in column order.
                    SubNode = Invoke(Function() AppendNodeToTree(NodeData, MainNode))

                    If SubList.AttachedObjects IsNot Nothing Then
                        For Each ObjNameNumber As String In SubList.AttachedObjects
                            ' Object rows carry a single value, which lands in the Data Source
                            ' column; having no impact text, they match no color case in the style
                            ' handler.
                            NodeData = New Object(0) {ObjNameNumber}
                            Invoke(Function() AppendNodeToTree(NodeData, SubNode))

                            ' Expands the test row so its objects are visible; repeating this for
                            ' each object has the same effect as doing it once.
                            Invoke(Sub() ExpandTreeNode(SubNode))
                        Next
                    End If
                Next
            End If
            ' Groups whose highest impact is None start collapsed; any other impact, including
            ' Unknown, expands the group.
            If DiagnosticGridList.GetHighestImpact(MainNodeEnum) <> ImpactEnum.None Then
                Invoke(Sub() ExpandTreeNode(MainNode))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the tree label for a group; values outside the enum fall to Miscellaneous.
    ''' </summary>
    Friend Function GetMainSourceTextFromEnum(ByVal ValueIn As MainSourceNodesEnum) As String

        Select Case ValueIn
            Case MainSourceNodesEnum.SolutionControl
                Return "Solution Control"
            Case MainSourceNodesEnum.SystemProperties
                Return "System Properties"
            Case MainSourceNodesEnum.TransientControl
                Return "Transient Control"
            Case MainSourceNodesEnum.SectionPipes
                Return "Section Pipes"
            Case MainSourceNodesEnum.Pipes
                Return "Pipes"
            Case MainSourceNodesEnum.UserOptionsGeneral
                Return "User Options/General"
            Case MainSourceNodesEnum.Junctions
                Return "Junctions"
            Case Else
                Return "Miscellaneous"
        End Select
    End Function

    ''' <summary>
    ''' The cell style handler compares cell text with these strings by calling this function, so
    ''' rows are colored by exactly this text. A value outside the enum returns Nothing.
    ''' </summary>
    Friend Function GetImpactTextFromEnum(ByVal ValueIn As ImpactEnum) As String

        Select Case ValueIn
            Case ImpactEnum.NA
                Return "N/A"
            Case ImpactEnum.None
                Return "None"
            Case ImpactEnum.Low
                Return "Low"
            Case ImpactEnum.Medium
                Return "Medium"
            Case ImpactEnum.High
                Return "High"
            Case ImpactEnum.Severe
                Return "Severe"
            Case ImpactEnum.Unknown
                Return "Unknown"
        End Select
    End Function

    ''' <summary>
    ''' Covers each of the 23 DiagnosticSourceEnum values; a value outside the enum returns Nothing.
    ''' </summary>
    Friend Function GetDiagnosticSourceTextFromEnum(ByVal ValueIn As DiagnosticSourceEnum) As String

        Select Case ValueIn
            Case DiagnosticSourceEnum.ViscosityModel
                Return "Viscosity Model"
            Case DiagnosticSourceEnum.Tolerance
                Return "Tolerance"
            Case DiagnosticSourceEnum.TransientSolverControl
                Return "Transient Solver Control"
            Case DiagnosticSourceEnum.SystemData
                Return "System Data"
            Case DiagnosticSourceEnum.FluidData
                Return "Fluid Data"
            Case DiagnosticSourceEnum.Advanced
                Return "Advanced"
            Case DiagnosticSourceEnum.NFPAConfiguration
                Return "NFPA Configuration"
            Case DiagnosticSourceEnum.SteadyOutput
                Return "Steady Output"
            Case DiagnosticSourceEnum.Pipemodel
                Return "Pipe Model"
            Case DiagnosticSourceEnum.FittingsLosses
                Return "Fitings and Losses"
            Case DiagnosticSourceEnum.PipesOptional
                Return "Optional"
            Case DiagnosticSourceEnum.AssignedPressure
                Return "Assigned Pressure"
            Case DiagnosticSourceEnum.AssignedFlow
                Return "Assigned Flow"
            Case DiagnosticSourceEnum.TeeWye
                Return "Tee/Wye"
            Case DiagnosticSourceEnum.ControlValve
                Return "Control Valve"
            Case DiagnosticSourceEnum.CheckValve
                Return "Check Valve"
            Case DiagnosticSourceEnum.VolumeBalance
                Return "Volume Balance"
            Case DiagnosticSourceEnum.Weir
                Return "Weir"
            Case DiagnosticSourceEnum.AnyResistanceCurve
                Return "Any - Resistance Curve"
            Case DiagnosticSourceEnum.TransientOutput
                Return "Transient Output"
            Case DiagnosticSourceEnum.Pump
                Return "Pump"
            Case DiagnosticSourceEnum.VacuumBreaker
                Return "Vacuum Breaker"
            Case DiagnosticSourceEnum.SolutionControlGeneral
                Return "General"
        End Select
    End Function

#End Region

#Region "TREE_DIAGNOSTIC"
    ''' <summary>
    ''' Colors each cell from its row's Potential Impact text. The impact cell itself gets the
    ''' opaque color, and the other cells get the same color at alpha 48 of 255, about 19 percent.
    ''' For example, a Medium row shows Potential Impact in solid khaki (240, 230, 140) with its
    ''' other cells lightly tinted in that hue. Rows whose Result reads as True are drawn bold.
    ''' </summary>
    Private Sub TREE_Diagnostics_NodeCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles TREE_Diagnostics.NodeCellStyle

        ' Set first so every branch, including rows with no matching impact, draws black text.
        e.Appearance.ForeColor = Color.Black

        ' BackColor Transparency value
        Dim BCTv As Byte = 48

        'CellStyle will be reset in viz studio based on the node data
        Select Case e.Node.GetValue("Potential Impact")
            Case GetImpactTextFromEnum(ImpactEnum.None)
                ' Reset clears any colors left on the appearance object, so black text has to be
                ' set again afterwards.
                e.Appearance.Reset()
                e.Appearance.ForeColor = Color.Black
            Case GetImpactTextFromEnum(ImpactEnum.Low)
                ' LightSteelBlue has the components 176, 196, 222, so the tinted cells use the
                ' same hue as the impact cell.
                e.Appearance.BackColor = If(e.Column.FieldName = "Potential Impact", Color.LightSteelBlue, Color.FromArgb(BCTv, 176, 196, 222))
            Case GetImpactTextFromEnum(ImpactEnum.Medium)
                e.Appearance.BackColor = If(e.Column.FieldName = "Potential Impact", Color.FromArgb(240, 230, 140), Color.FromArgb(BCTv, 240, 230, 140)) 'Khaki
            Case GetImpactTextFromEnum(ImpactEnum.High)
                e.Appearance.BackColor = If(e.Column.FieldName = "Potential Impact", Color.FromArgb(255, 145, 120), Color.FromArgb(BCTv, 255, 145, 120)) 'Light Red
            Case GetImpactTextFromEnum(ImpactEnum.Severe)
                e.Appearance.BackColor = If(e.Column.FieldName = "Potential Impact", Color.FromArgb(238, 130, 238), Color.FromArgb(BCTv, 238, 130, 238)) 'Violet
            Case GetImpactTextFromEnum(ImpactEnum.Unknown)
                ' LightGray is 211, 211, 211, which the tinted variant matches.
                e.Appearance.BackColor = If(e.Column.FieldName = "Potential Impact", Color.LightGray, Color.FromArgb(BCTv, 211, 211, 211))
        End Select

        Dim DiagResult As Boolean
        ' Only test rows hold a Boolean Result. Group rows hold an empty string and object rows
        ' hold nothing, so TryParse fails for them and they stay regular.
        If Boolean.TryParse(CStr(e.Node.GetValue("Result")), DiagResult) AndAlso DiagResult Then
            e.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
        Else
            e.Appearance.FontStyleDelta = System.Drawing.FontStyle.Regular
        End If
    End Sub
#End Region

#Region "INDEPENDENT DIAGNOSTIC TESTS"

#Region "Generic General Dataset"

    ''' <summary>
    ''' Flags a tolerance at or above 0.1 in absolute terms, or at or above 0.01 in relative terms,
    ''' for pressure, flow, temperature/enthalpy and concentration. The absolute value is checked
    ''' whenever the type is not Relative, and the relative value whenever the type is not Absolute,
    ''' so a type that is neither has both checked. For example, PressureType Relative with
    ''' RelPressure 0.02 returns True, and AbsPressure is ignored.
    ''' </summary>
    Private Function DIAG_Gen_UnusualToleranceValues() As Boolean

        Return (((SolutionData.PressureType <> ToleranceTypeEnum.Relative) AndAlso (SolutionData.AbsPressure >= 0.1)) _
           OrElse ((SolutionData.FlowType <> ToleranceTypeEnum.Relative) AndAlso (SolutionData.AbsFlow >= 0.1)) _
           OrElse ((SolutionData.TemperatureEnthalpyType <> ToleranceTypeEnum.Relative) AndAlso (SolutionData.AbsTemperatureEnthalpy >= 0.1)) _
           OrElse ((SolutionData.ConcentrationType <> ToleranceTypeEnum.Relative) AndAlso (SolutionData.AbsConcentration >= 0.1)) _
           OrElse ((SolutionData.PressureType <> ToleranceTypeEnum.Absolute) AndAlso (SolutionData.RelPressure >= 0.01)) _
           OrElse ((SolutionData.FlowType <> ToleranceTypeEnum.Absolute) AndAlso (SolutionData.RelFlow >= 0.01)) _
           OrElse ((SolutionData.TemperatureEnthalpyType <> ToleranceTypeEnum.Absolute) AndAlso (SolutionData.RelTemperatureEnthalpy >= 0.01)) _
           OrElse ((SolutionData.ConcentrationType <> ToleranceTypeEnum.Absolute) AndAlso (SolutionData.RelConcentration >= 0.01)))

    End Function

    ''' <summary>
    ''' Flags flow or pressure relaxation below 10.1 times the relative tolerance; the check is
    ''' skipped when that quantity uses an Absolute tolerance. For example, RelFlow 0.0001 gives a
    ''' limit of 0.00101, so a FlowRelaxation of 0.001 returns True and 0.002 returns False.
    ''' </summary>
    Private Function DIAG_Gen_RelaxationToleranceSameOrder() As Boolean
        Return (((SolutionData.FlowType <> ToleranceTypeEnum.Absolute) AndAlso (SolutionData.FlowRelaxation < 10.1 * SolutionData.RelFlow)) OrElse ((SolutionData.PressureType <> ToleranceTypeEnum.Absolute) AndAlso (SolutionData.PressureRelaxation < 10.1 * SolutionData.RelPressure)))
    End Function

    ''' <summary>
    ''' True when the pressure tolerance type or its relative value differs from the defaults; the
    ''' absolute value is not compared.
    ''' </summary>
    Private Function DIAG_Gen_PressureTolerance(ByVal SolutionDataDefaults As CSolutionControl) As Boolean
        Return (SolutionDataDefaults.PressureType <> SolutionData.PressureType OrElse SolutionDataDefaults.RelPressure <> SolutionData.RelPressure)
    End Function

    ''' <summary>
    ''' Same comparison as the pressure check, applied to flow.
    ''' </summary>
    Private Function DIAG_Gen_FlowTolerance(ByVal SolutionDataDefaults As CSolutionControl) As Boolean
        Return (SolutionDataDefaults.FlowType <> SolutionData.FlowType OrElse SolutionDataDefaults.RelFlow <> SolutionData.RelFlow)
    End Function

    ''' <summary>
    ''' Returns False regardless of the tolerance settings when IsHeatTransferModeled is False.
    ''' </summary>
    Private Function DIAG_Gen_TemperatureTolerance(ByVal SolutionDataDefaults As CSolutionControl) As Boolean
        Return (IsHeatTransferModeled() AndAlso (SolutionDataDefaults.TemperatureEnthalpyType <> SolutionData.TemperatureEnthalpyType OrElse SolutionDataDefaults.RelTemperatureEnthalpy <> SolutionData.RelTemperatureEnthalpy))
    End Function

    Private Function DIAG_Gen_ConcentrationTolerance(ByVal SolutionDataDefaults As CSolutionControl) As Boolean
        Return (SolutionDataDefaults.ConcentrationType <> SolutionData.ConcentrationType OrElse SolutionDataDefaults.RelConcentration <> SolutionData.RelConcentration)
    End Function

    ''' <summary>
    ''' Any relaxation type other than Automatic counts as modified.
    ''' </summary>
    Private Function DIAG_Gen_RelaxationModified() As Boolean
        Return (SolutionData.RelaxationType <> RelaxationTypeEnum.Automatic)
    End Function

    ''' <summary>
    ''' Compares both the overall iteration limit and the limit between flow-change lowering against
    ''' the defaults.
    ''' </summary>
    Private Function DIAG_Gen_IterationLimitsModified(ByVal SolutionDataDefaults As CSolutionControl) As Boolean
        Return (SolutionDataDefaults.MaxIterations <> SolutionData.MaxIterations OrElse
                SolutionDataDefaults.MaxIterBetweenFlowChangeLowering <> SolutionData.MaxIterBetweenFlowChangeLowering)
    End Function

    Private Function DIAG_Gen_MatrixMethodNotGaussian() As Boolean
        Return (SolutionData.MatrixMethod <> MatrixMethodEnum.Gaussian)
    End Function

    Private Function DIAG_Gen_PressureLimitsImposed() As Boolean
        Return (SolutionData.MaxMinPressureLimitUnits <> "None")
    End Function

    ''' <summary>
    ''' Under Option Compare Text, a units value of None in any letter case means no limit; anything
    ''' else counts as imposed.
    ''' </summary>
    Private Function DIAG_Gen_TemperatureLimitsImposed() As Boolean
        Return (SolutionData.MaxMinTemperatureLimitUnits <> "None")
    End Function

    ''' <summary>
    ''' Treated as modified when FlowBalance or EnergyBalance differs from the defaults.
    ''' </summary>
    Private Function DIAG_Gen_AdvancedParametersModified(ByVal SolutionDataDefaults As CSolutionControl) As Boolean
        Dim ReturnValue As Boolean = False
        If SolutionDataDefaults.FlowBalance <> SolutionData.FlowBalance OrElse SolutionDataDefaults.EnergyBalance <> SolutionData.EnergyBalance Then
            ReturnValue = True
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Compares the heat exchanger and pipe thermal section counts with the defaults.
    ''' </summary>
    Private Function DIAG_Gen_HeatTransferSectioningModified(ByVal SolutionDataDefaults As CSolutionControl) As Boolean
        Return (SolutionDataDefaults.NumHEXThermSections <> SolutionData.NumHEXThermSections OrElse
                SolutionDataDefaults.NumPipeThermSections <> SolutionData.NumPipeThermSections)
    End Function

#End Region

#Region "General System Properties/Fluid Data"

    ''' <summary>
    ''' Any viscosity model other than Newtonian triggers.
    ''' </summary>
    Private Function DIAG_Gen_ViscosityModelNotNewtonian() As Boolean
        Return (SystemData.ViscosityData.ViscosityModel <> ViscosityModelEnum.Newtonian)
    End Function
#End Region

#Region "General Optional Data"

    ''' <summary>
    ''' Any access mode other than unavailable counts as enabled.
    ''' </summary>
    Private Function DIAG_Gen_NFPAEnabled() As Boolean
        Return (GeneralPref.NFPAAccessMode <> NFPAmodeEnum.NFPAmodeUnavailable)
    End Function
#End Region

    ''' <summary>
    ''' True if any of nine ambient pressure, gravity or standard-condition settings, unit
    ''' selections included, differs from the defaults.
    ''' </summary>
    Private Function DIAG_Gen_EnvironmentalPropertiesModified(ByVal SystemDataDefaults As SystemProperties) As Boolean
        Return (SystemDataDefaults.AmbientPressureVariation <> SystemData.AmbientPressureVariation OrElse
           SystemDataDefaults.AmbientPressure <> SystemData.AmbientPressure OrElse
           SystemDataDefaults.AccelerationSource <> SystemData.AccelerationSource OrElse
           SystemDataDefaults.Gravity <> SystemData.Gravity OrElse
           SystemDataDefaults.VariableGExists <> SystemData.VariableGExists OrElse
           SystemDataDefaults.STPTemperature <> SystemData.STPTemperature OrElse
           SystemDataDefaults.STPTemperatureUnits <> SystemData.STPTemperatureUnits OrElse
           SystemDataDefaults.STPPressure <> SystemData.STPPressure OrElse
           SystemDataDefaults.STPPressureUnits <> SystemData.STPPressureUnits)
    End Function

    Private Function DIAG_Gen_TransitionReynoldsNumbersModified(ByVal SystemDataDefaults As SystemProperties) As Boolean
        ' A difference in either transition Reynolds number from its default triggers.
        Return (SystemDataDefaults.ReTransLam <> SystemData.ReTransLam OrElse SystemDataDefaults.ReTransTurb <> SystemData.ReTransTurb)
    End Function

    ''' <summary>
    ''' Compares the correction method, the turbulent and ATKF settings, the junction usage setting,
    ''' and positions 1 to 4 of KCorrectForNonnewtonian as read by GetBit; other positions of that
    ''' value are not compared.
    ''' </summary>
    Private Function DIAG_Gen_LaminarAndNonNewtonianCorrectionsModified(ByVal SystemDataDefaults As SystemProperties) As Boolean
        Return (SystemDataDefaults.KCorrectForNonnewtonianMethod <> SystemData.KCorrectForNonnewtonianMethod OrElse
           SystemDataDefaults.UseATKFInTurbulent <> SystemData.UseATKFInTurbulent OrElse
           SystemDataDefaults.ATKFMethod <> SystemData.ATKFMethod OrElse
           GetBit(1, SystemDataDefaults.KCorrectForNonnewtonian) <> GetBit(1, SystemData.KCorrectForNonnewtonian) OrElse
           GetBit(2, SystemDataDefaults.KCorrectForNonnewtonian) <> GetBit(2, SystemData.KCorrectForNonnewtonian) OrElse
           GetBit(3, SystemDataDefaults.KCorrectForNonnewtonian) <> GetBit(3, SystemData.KCorrectForNonnewtonian) OrElse
           GetBit(4, SystemDataDefaults.KCorrectForNonnewtonian) <> GetBit(4, SystemData.KCorrectForNonnewtonian) OrElse
           SystemDataDefaults.KCorrectForNonnewtonianJctsUsed <> SystemData.KCorrectForNonnewtonianJctsUsed)
    End Function

#End Region

#Region "Pipe Data"

#Region "Pipe Dataset"

    ''' <summary>
    ''' Any roughness type other than absolute roughness triggers.
    ''' </summary>
    Private Function DIAG_Pipe_FrictionModelNotAbsolute(ByVal PipeIndex As Integer) As Boolean
        Return (PipeObj(PipeIndex).RoughnessType <> RoughnessTypeEnum.Use_Absolute)
    End Function

    ''' <summary>
    ''' A material of None, in any letter case under Option Compare Text, is what this check reports
    ''' as a user-specified size.
    ''' </summary>
    Private Function DIAG_Pipe_UserSpecifiedSizeUsed(ByVal PipeIndex As Integer) As Boolean
        Return (PipeObj(PipeIndex).Material = "None")
    End Function

    ''' <summary>
    ''' Diam_ft holds the diameter in inches (IDFeet times 12), and DtoLRatio is the diameter as a
    ''' percentage of the length, with the length also in inches. For example, a 2 ft pipe with a 13
    ''' in diameter gives 13 / 24 × 100 ≈ 54, which triggers. A zero length makes the ratio infinite
    ''' or undefined, but the length test already returns True.
    ''' </summary>
    Private Function DIAG_Pipe_UnusualDimensions(ByVal PipeIndex As Integer) As Boolean
        With PipeObj(PipeIndex)
            Dim Diam_ft, Length_ft As Single
            Length_ft = .LengthTotalFeet
            ' Uses the solver-reduced inside diameter rather than the input one.
            Diam_ft = CSng(.IDFeet(diaChangeEnum.diaSolverReduced) * 12.0) 'inches
            Dim strUnitsDiam, strUnitsLength As String
            Dim DtoLRatio As Single
            DtoLRatio = (Diam_ft / (Length_ft * 12)) * 100
            strUnitsLength = .LengthUnits
            strUnitsDiam = .IDUnits
            Return ((Length_ft) < 0.5 OrElse (DtoLRatio >= 50) OrElse (Diam_ft < 1))
        End With
    End Function

    Private Function DIAG_Pipe_UnusualWavespeed(ByVal PipeIndex As Integer) As Boolean
        Dim WavespeedFPS As Single = PipeObj(PipeIndex).Wavespeed * Convert_to_FPS(PipeObj(PipeIndex).WavespeedUnits)
        Return ((WavespeedFPS < 2000) OrElse (WavespeedFPS > 5000))
    End Function

    ''' <summary>
    ''' The input, losses and heat transfer design factors must each lie from 0.5 to 5 inclusive;
    ''' any factor outside that range triggers.
    ''' </summary>
    Private Function DIAG_Pipe_UnusualDesignFactors(ByVal PipeIndex As Integer) As Boolean
        Return ((PipeObj(PipeIndex).DesignFactor(diaChangeEnum.diaInput) < 0.5) OrElse (PipeObj(PipeIndex).DesignFactor(diaChangeEnum.diaInput) > 5) OrElse
                (PipeObj(PipeIndex).DesignFactorLosses < 0.5) OrElse (PipeObj(PipeIndex).DesignFactorLosses > 5) OrElse
                (PipeObj(PipeIndex).DesignFactorHeatTransfer < 0.5) OrElse (PipeObj(PipeIndex).DesignFactorHeatTransfer > 5))
    End Function

    Private Function DIAG_Pipe_StagnantRegionUsed(ByVal PipeIndex As Integer) As Boolean
        Return (PipeObj(PipeIndex).ReferencePressure <> 0)
    End Function

    Private Function DIAG_Pipe_PartiallyFullUsed(ByVal PipeIndex As Integer) As Boolean
        Return (PipeObj(PipeIndex).SupportsPartiallyFull = True)
    End Function

#End Region

#Region "Pipe Steady Output"

    ''' <summary>
    ''' Returns False when the output file cannot be opened, which leaves Run_Diagnostic to mark the
    ''' entry Unknown. Otherwise it triggers when a correction method is set and the pipe's steady
    ''' value requested from output is below the turbulent transition Reynolds number.
    ''' </summary>
    Private Function DIAG_PipeSteadyOutput_LaminarCorrectionsUsed(ByVal PipeIndex As Integer) As Boolean
        Dim ReturnValue As Boolean
        If OpenTransFile() Then
            ReturnValue = (SystemData.KCorrectForNonnewtonianMethod <> kcorrectTypeEnum.kcorrectNone AndAlso
                TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, PipeIndex, 89, 0, -1, "None", True, 0L) < SystemData.ReTransTurb)
        Else
            ReturnValue = False
        End If
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Triggers when the pipe's requested steady output value is below zero; without an open output
    ''' file it returns False and the entry becomes Unknown.
    ''' </summary>
    Private Function DIAG_PipeSteadyOutput_NegativeAbsolutePressuresExist(ByVal PipeIndex As Integer) As Boolean
        Dim ReturnValue As Boolean
        If OpenTransFile() Then
            ReturnValue = (TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, PipeIndex, 15, 0, -1, "None", True, 0L) < 0)
        Else
            ReturnValue = False
        End If

        Return ReturnValue
    End Function

#End Region


#End Region

#Region "Junction Data"

    ''' <summary>
    ''' Only Tee junctions count, and any loss model other than Simple is reported as detailed.
    ''' </summary>
    Private Function DIAG_Jct_DetailedTeesUsed(ByVal JctIndex As Integer) As Boolean
        Return ((JctObj(JctIndex).JctType = JctTypeEnum.Tee) AndAlso (JctObj(JctIndex).JTeeWye.LossType <> TeeLossTypeEnum.Simple))
    End Function

    ''' <summary>
    ''' Reads the close velocity from the check valve data for plain check valves, and from the pump
    ''' data for combined pump/check valve junctions; other junction types return False.
    ''' </summary>
    Private Function DIAG_Jct_CheckValvePositiveCloseVelocity(ByVal JctIndex As Integer) As Boolean
        Return (((JctObj(JctIndex).JctType = JctTypeEnum.CheckValve) AndAlso (JctObj(JctIndex).JCheckValve.CloseVelocity > 0)) OrElse
                ((JctObj(JctIndex).JctType = JctTypeEnum.PumpCV) AndAlso (JctObj(JctIndex).JPump.CloseVelocity > 0)))
    End Function

#End Region

#Region "Button Handlers"

    ''' <summary>
    ''' Cancelling the event stops the form's built-in help mode once the program's own help topic
    ''' has been opened.
    ''' </summary>
    Private Sub ModelDiagnostics_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        'be sure to set .ShowHelp property to false
        '   so more then one help button is not clicked
        Get_Help(13000)
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' While the worker is busy, the close is cancelled and cancellation is requested;
    ''' RunWorkerCompleted repeats the close once the worker has stopped. A close before the form
    ''' was shown finds no worker and proceeds.
    ''' </summary>
    Private Sub ModelDiagnostics_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If RunTestsBackgroundWorker IsNot Nothing AndAlso RunTestsBackgroundWorker.IsBusy Then
            RunTestsBackgroundWorker.CancelAsync()
            CloseRequested = True
            e.Cancel = True
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Supplies a tooltip with a tree cell's display text when the pointer is over a cell and no
    ''' other tooltip is set. The cell info object identifies the node and column, so the tooltip
    ''' changes as the pointer moves between cells.
    ''' </summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        If e.Info Is Nothing AndAlso e.SelectedControl Is TREE_Diagnostics Then
            Dim SourceTree As TreeList = DirectCast(e.SelectedControl, TreeList)
            Dim hitInfo As TreeListHitInfo = SourceTree.CalcHitInfo(e.ControlMousePosition)
            If hitInfo.HitInfoType = HitInfoType.Cell Then
                Dim obj As Object = New TreeListCellToolTipInfo(hitInfo.Node, hitInfo.Column, Nothing)
                Dim CellText As String = SourceTree.GetRowCellDisplayText(hitInfo.Node, hitInfo.Column)
                e.Info = New ToolTipControlInfo(obj, CellText)
            End If
        End If
    End Sub
End Class
