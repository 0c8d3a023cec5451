''' <summary>
''' Keeps a 1-based list of heat-exchanger links, each pairing a local junction (the ones held in
''' JctObj and reached through FathomAPI) with a junction in a second model reached through
''' ArrowAPI, and drives a coupled solution between the two models. Run checks each link against
''' both models, records the units each user entered and locks both models. It then runs both models
''' once per pass, reads the return-pipe conditions and heat rates, and writes each side's results
''' into the other side's inputs. This repeats until the largest relative heat-rate mismatch falls
''' below RelativeHeatRateTolerance or 20 passes are used, and its Finally block unlocks both models
''' on any exit. A ThermalLinkProgress_Form shows progress, and the RunTimeElapsed stopwatch is
''' shared by Run, CatchIfPaused and the two progress helpers. The other members save, read, copy,
''' compare and validate the link list and draw it in a grid, always indexing links from 1 to
''' NumberofLinks.
''' </summary>
Public Class HeatExchangerLinkManager_Cls


    Public Property Version As System.Version
    ''' <summary>
    ''' Master switch for linking. When it is False, isFathomHeatExchangerLinked returns False and
    ''' Status reports OptionalDefault without looking at the links. It is saved and read under the
    ''' RunCrossAppHXLinking key.
    ''' </summary>
    Public Property RunCrossAppHXLinking As Boolean
    ''' <summary>
    ''' Count of links in use. Links live in slots 1 to NumberofLinks of mvarHeatExchangerLinkObj
    ''' and slot 0 is never filled. The loops here and the per-link arrays in Run are sized and
    ''' walked on that basis.
    ''' </summary>
    Friend NumberofLinks As Integer
    ''' <summary>
    ''' Convergence threshold for Run: iteration stops once the largest |(F+A)/A| heat-rate ratio
    ''' over the links drops below it. Class_Initialize_Renamed sets 0.001, which the end message
    ''' prints as 0.1 %. Status checks it with ValueOK between 0 and Single.MaxValue when
    ''' GetAppNumber returns 1.
    ''' </summary>
    Friend RelativeHeatRateTolerance As Single
    ''' <summary>
    ''' Backing array of links. AddLink grows it one slot at a time with ReDim Preserve, CopyMeFrom
    ''' replaces it wholesale, and ClearLinks sets the used slots to Nothing without shrinking it.
    ''' </summary>
    Private mvarHeatExchangerLinkObj() As HeatExchangerLink
    ''' <summary>
    ''' Next link ID to hand out through GetLinkIDToUse. It starts at 1, is copied by CopyMeFrom and
    ''' is persisted as the Next Link ID line, so IDs keep counting up across a save and reload.
    ''' </summary>
    Private mvarLinkID As Integer
    ''' <summary>
    ''' Stage markers for Run: each step sets one before throwing, so the outer Catch can pick a
    ''' message naming the stage. A throw while the marker is still NoError lands in Case Else,
    ''' which prints the exception's own message.
    ''' </summary>
    Public Enum HeatExchangerLinkingError
        NoError
        FathomFailedToSetup
        FathomFailedToRun
        FathomFailedToReadThermalModel
        FathomFailedToReadOverallUCalculationMode
        FathomFailedToSetValue
        FathomFailedToReadValue
        FathomFailedToReadUnits
        ArrowFailedToSetup
        ArrowFailedToRun
        ArrowFailedToReadThermalModel
        ArrowFailedToReadOverallUCalculationMode
        ArrowFailedToSetValue
        ArrowFailedToReadValue
        ArrowFailedToReadUnits
        ArrowFailedToCheckIfModelDefined
    End Enum
    ''' <summary>
    ''' Seconds shown in the form's time box, refreshed from RunTimeElapsed by both progress
    ''' helpers.
    ''' </summary>
    Private LastDisplayedRunTime As Single
    ''' <summary>
    ''' Wall-clock timer for a run. It is Nothing until Run creates it, which is why
    ''' UpdateTimeElapsed tests it, and CatchIfPaused stops it so that time spent paused is not
    ''' counted.
    ''' </summary>
    Private RunTimeElapsed As Stopwatch
    ''' <summary>
    ''' Refreshes every field of the progress form in one call. RunTimeElapsed must already exist,
    ''' so Run creates the stopwatch before its first call. Elapsed milliseconds become seconds
    ''' (12345 ms gives 12.345), and heat-rate figures use scientific format, so 0.0123 shows as
    ''' 1.230E-02. The tolerance box takes its value from the manager held in
    ''' ComponentData.SolutionUtilitiesData.
    ''' </summary>
    Friend Sub UpdateIterationProgressForm(ByRef ProgressForm As ThermalLinkProgress_Form, FathomIteration As Integer, ArrowIteration As Integer, RelativeHeatRateDifference_OutOfTolerance As Single, Tolerance As Single, FathomRunning As Boolean, ArrowRunning As Boolean, Optional ProgressMsg As String = "")
        LastDisplayedRunTime = RunTimeElapsed.ElapsedMilliseconds / 1000
        With ProgressForm
            .TXT_Time.Text = TimeDisplay(LastDisplayedRunTime)
            .TXT_Time.DeselectAll()
            ProgressForm.Focus()
            .TXT_FathomIteration.Text = FathomIteration
            .TXT_ArrowIteration.Text = ArrowIteration
            .TXT_HeatRate_OutOfTolerance.Text = Format(RelativeHeatRateDifference_OutOfTolerance, "0.000E+00")
            .TXT_HeatRate_Tolerance.Text = Format(ComponentData.SolutionUtilitiesData.HeatExchangerLinkManager.RelativeHeatRateTolerance, "0.000E+00")
            .IMG_FathomRunning.Visible = FathomRunning
            .IMG_ArrowRunning.Visible = ArrowRunning
            ' Only a non-empty message is appended to the list box, so calls that pass no message
            ' just refresh the numbers and the running icons.
            If ProgressMsg <> "" Then .LST_Message.Items.Add(ProgressMsg)
        End With
        ' Run executes on the UI thread. Pumping messages here is what lets the form repaint and
        ' register Pause or Cancel clicks between the blocking API calls.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Lighter refresh that only updates the time box. It can be called before any run, because it
    ''' skips the update while RunTimeElapsed is Nothing.
    ''' </summary>
    Friend Sub UpdateTimeElapsed(ByRef ProgressForm As ThermalLinkProgress_Form)
        If RunTimeElapsed IsNot Nothing Then
            LastDisplayedRunTime = (RunTimeElapsed.ElapsedMilliseconds / 1000)
            ProgressForm.TXT_Time.Text = TimeDisplay(LastDisplayedRunTime)
        End If
    End Sub
    ''' <summary>
    ''' Holds Run between steps while the form's Paused flag is set. The stopwatch is stopped first
    ''' so the paused interval is left out of the reported time. The loop keeps pumping messages so
    ''' the user can resume, and a cancel also ends the wait. Timing restarts only after the loop
    ''' exits.
    ''' </summary>
    Private Sub CatchIfPaused(ByRef ProgressForm As ThermalLinkProgress_Form)
        If ProgressForm.Paused Then
            RunTimeElapsed.Stop()
            Do While ProgressForm.Paused AndAlso Not ProgressForm.Cancelled
                Application.DoEvents()
            Loop
            RunTimeElapsed.Start()
        End If
    End Sub
    ''' <summary>
    ''' Setup first checks the connections and builds each model's heat-exchanger list. For each
    ''' link it then checks that both junctions exist and that the thermal models and Overall U
    ''' modes match, reads Estimated-mode reference data and captures the user's units. Next both
    ''' models are locked, and up to 20 passes each run both models, read the return-pipe results,
    ''' test the mismatch and, if it is not converged, write each model's results into the other.
    ''' Any early Exit Sub or exception still reaches Finally, which unlocks both models.
    ''' </summary>
    Public Sub Run()
        Dim FathomThermalModel As HexEnum
        ' Per-link working arrays. Dim(NumberofLinks) gives indexes 0 to NumberofLinks, so index i
        ' matches link i and index 0 stays unused.
        Dim FathomHeatExchangers(NumberofLinks) As Integer
        Dim FathomOverallUCalcMode(NumberofLinks) As HeatExchanger.OverallUMode
        ' Estimated-mode reference data: overall coefficient, mass flow, viscosity, Reynolds
        ' number and exponent. The first three are converted to Btu/hr-ft2-R, lbm/s and lbm/(s-ft)
        ' as they are read.
        Dim FathomRefOvrllHTCof(NumberofLinks) As Single
        Dim FathomRefHTMassFlow(NumberofLinks) As Single
        Dim FathomRefDyn_Visc(NumberofLinks) As Single
        Dim FathomRefReynolds(NumberofLinks) As Single
        Dim FathomReyn_Ratio_Exp(NumberofLinks) As Single
        ' Pipe tags returned for the junction with arguments 1 and -1. The NegativeFlow pipe
        ' supplies mass flow, outlet temperature and hydraulic diameter, and values from both
        ' pipes are combined for specific heat and Reynolds number.
        Dim FathomPipeTagsWithNegativeFlow(NumberofLinks) As Integer
        Dim FathomPipeTagsWithPositiveFlow(NumberofLinks) As Integer
        ' Values read back from the FathomAPI model in base units (lbm/sec, deg. R, Btu/lbm-R,
        ' Btu/s). Before writing, they are converted in place into the ArrowAPI user's units and
        ' sent to the ArrowAPI junction.
        Dim LastConvergedValue_F_SecMassFlow(NumberofLinks) As Double
        Dim LastConvergedValue_F_SecTemperatureIn(NumberofLinks) As Double
        Dim FathomSpecificHeat_NegativeFlowPipe(NumberofLinks) As Double
        Dim FathomSpecificHeat_PositiveFlowPipe(NumberofLinks) As Double
        Dim LastConvergedValue_F_SecSpecificHeat(NumberofLinks) As Double
        Dim FathomReynolds_NegativeFlowPipe(NumberofLinks) As Double
        Dim FathomReynolds_PositiveFlowPipe(NumberofLinks) As Double
        Dim FathomAvgReynolds(NumberofLinks) As Double
        Dim LastConvergedValue_F_SecConvectionCoef(NumberofLinks) As Double
        Dim LastConvergedValue_F_HeatRate_BtuPerSec(NumberofLinks) As Double
        ' User-entered units captured during setup. Values are written back in these units, so
        ' each model's inputs keep the units the user chose.
        Dim PreviousFluidInputUnits_F_SecMassFlow(NumberofLinks) As String
        Dim PreviousTemperatureInputUnits_F_SecTemperatureIn(NumberofLinks) As String
        Dim PreviousTemperatureInputUnits_F_SecSpecificHeat(NumberofLinks) As String
        Dim PreviousConvectionInputUnits_F_SecConvectionCoef(NumberofLinks) As String
        Dim PreviousHeatRateInputUnits(NumberofLinks) As String
        ' True when the FathomAPI junction uses HexHeatInConstant. That junction takes only a heat
        ' rate, with no secondary-fluid data, and skips the U-mode comparison.
        Dim FathomConstantHeatRate(NumberofLinks) As Boolean
        ' Maps junction number to display text, e.g. key 12 with text J12 (Cooler). ContainsKey on
        ' it is the existence check for linked junctions.
        Dim FathomJctList As New SortedList(Of Integer, String)
        Dim ArrowThermalModel As HexEnum
        Dim ArrowHeatExchangers(NumberofLinks) As Integer
        Dim ArrowOverallUCalcMode(NumberofLinks) As HeatExchanger.OverallUMode
        Dim ArrowRefOvrllHTCof(NumberofLinks) As Single
        Dim ArrowRefHTMassFlow(NumberofLinks) As Single
        Dim ArrowRefDyn_Visc(NumberofLinks) As Single
        Dim ArrowRefReynolds(NumberofLinks) As Single
        Dim ArrowReyn_Ratio_Exp(NumberofLinks) As Single
        Dim ArrowPipeTagsWithNegativeFlow(NumberofLinks) As Integer
        Dim ArrowPipeTagsWithPositiveFlow(NumberofLinks) As Integer
        ' ArrowAPI-side counterparts. They hold values read from the ArrowAPI model, which are
        ' converted into the FathomAPI user's units and written to the FathomAPI junction.
        Dim LastConvergedValue_A_SecMassFlow(NumberofLinks) As Double
        Dim LastConvergedValue_A_SecTemperatureIn(NumberofLinks) As Double
        Dim ArrowSpecificHeat_NegativeFlowPipe(NumberofLinks) As Double
        Dim ArrowSpecificHeat_PositiveFlowPipe(NumberofLinks) As Double
        Dim LastConvergedValue_A_SecSpecificHeat(NumberofLinks) As Double
        Dim ArrowReynolds_NegativeFlowPipe(NumberofLinks) As Double
        Dim ArrowReynolds_PositiveFlowPipe(NumberofLinks) As Double
        Dim ArrowAvgReynolds(NumberofLinks) As Double
        Dim LastConvergedValue_A_SecConvectionCoef(NumberofLinks) As Double
        Dim LastConvergedValue_A_HeatRate_BtuPerSec(NumberofLinks) As Double
        ' Heat rate written into a constant-heat-rate FathomAPI junction: minus the ArrowAPI heat
        ' rate, expressed in the FathomAPI user's heat-rate units.
        Dim CurrentValue_F_HeatRate_BtuPerSec(NumberofLinks) As Double
        Dim PreviousFluidInputUnits_A_SecMassFlow(NumberofLinks) As String
        Dim PreviousTemperatureInputUnits_A_SecTemperatureIn(NumberofLinks) As String
        Dim PreviousTemperatureInputUnits_A_SecSpecificHeat(NumberofLinks) As String
        Dim PreviousConvectionInputUnits_A_SecConvectionCoef(NumberofLinks) As String
        Dim ArrowJctList As New SortedList(Of Integer, String)
        ' Raw XML reply from the last API call. CurrentUnits mostly holds the parsed value text,
        ' and PreviousLocalInputUnits holds the units text from the same reply.
        Dim CurrentValue As String
        Dim CurrentUnits As String
        Dim PreviousLocalInputUnits As String
        Dim DiameterFeet As Single
        ' Largest |(F+A)/A| over the links after a pass, where F and A are the heat rates into the
        ' two linked junctions. It is shown on the form and compared with
        ' RelativeHeatRateTolerance.
        Dim MaxOutOfTolerance As Single
        ' Pass counter. It keeps the converging pass number on Exit For and becomes 21 when all 20
        ' passes finish, which is how the code after the loop detects non-convergence. It also
        ' appears in the run-time error messages and is 0 during setup.
        Dim Iter As Integer
        Dim ProgressForm As ThermalLinkProgress_Form = Nothing
        Dim FathomIterationNumber As Integer = 0
        Dim ArrowIterationNumber As Integer = 0
        Dim Msg As String = ""
        Dim HeatExchangerLinkingErrorLocation As HeatExchangerLinkingError = HeatExchangerLinkingError.NoError

        Try
            ' The stopwatch has to exist before the first UpdateIterationProgressForm call, which
            ' reads it.
            RunTimeElapsed = New Stopwatch
            RunTimeElapsed.Start()
            ProgressForm = New ThermalLinkProgress_Form
            Msg = "Setting up Thermal Links"
            ' The first refresh happens before Show, so the form opens already filled in;
            ' MaxOutOfTolerance is still 0 at this point.
            UpdateIterationProgressForm(ProgressForm, 0, 0, MaxOutOfTolerance, RelativeHeatRateTolerance, False, False, Msg)
            ProgressForm.Show()
            ProgressForm.BringToFront()
            ' TopMost keeps the progress form above other windows while the models run.
            ProgressForm.TopMost = True

            'Connect to both Fathom and Arrow API
            Dim FathomAPI As New AFTAPI.AFTAPIService
            ' If the host check fails, the setup stage is recorded and the throw sends control to
            ' the outer Catch. The outer Catch shows the connection-failure text on the progress
            ' form.
            If Not AFTAPI.CheckIfHostOpen(appNumbers.appNumberArrow, 6) Then

                HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.ArrowFailedToSetup
                Throw New Exception()
            End If
            Dim ArrowAPI As New ArrowAPI.AFTAPIClient
            Try
                ' An open input form in the ArrowAPI host makes Run stop with a message. The Exit
                ' Sub still passes through Finally, which issues its unlock calls. If the check
                ' itself throws, the stage is still NoError, so the Case Else message is shown.
                If ArrowAPI.AFTAPIFormIsOpen() Then
                    Msg = "Please close form in Arrow and run again."
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Catch ex As Exception
                Throw New Exception()
            End Try
            Try
                ' Stops when the ArrowAPI model reports it is not fully defined. A failure of the
                ' check itself is reported under its own stage marker.
                If Not ArrowAPI.AFTAPIModelIsDefined() Then
                    Msg = "Arrow model is not fully defined."
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Catch ex As Exception
                HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.ArrowFailedToCheckIfModelDefined
                Throw New Exception()
            End Try

            'Make Heat Exchanger lists for both Fathom and Arrow, and check that both programs have these heat exchangers.
            Dim FathomJunctionXML As String
            Dim FathomJctTag As String
            Dim FathomJctName As String
            Try
                ' The reply is XML with one junction element per junction, and only entries of
                ' type HEAT_EXCH are kept, keyed by number. A parse error, or a repeated number
                ' (SortedList.Add throws on a duplicate key), ends Run with a message.
                FathomJunctionXML = FathomAPI.AFTAPIGetAllObjects()
                Dim ReturnXML As System.Xml.Linq.XElement = System.Xml.Linq.XElement.Parse(FathomJunctionXML)
                For Each Junction As System.Xml.Linq.XElement In ReturnXML.Elements("junction")
                    If Junction.Element("type").Value = "HEAT_EXCH" Then
                        FathomJctTag = Junction.Element("number").Value
                        FathomJctName = Junction.Element("name").Value
                        FathomJctList.Add(CInteger(FathomJctTag), "J" & FathomJctTag & " (" & FathomJctName & ")")
                    End If
                Next
            Catch ex As Exception
                Msg = "Could not retrieve Fathom's Heat Exchangers"
                ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
            Dim ArrowJunctionXML As String
            Dim ArrowJctTag As String
            Dim ArrowJctName As String
            Try
                ' Same list build for the ArrowAPI model, used only for the existence check that
                ' follows.
                ArrowJunctionXML = ArrowAPI.AFTAPIGetAllObjects()
                Dim ReturnXML As System.Xml.Linq.XElement = System.Xml.Linq.XElement.Parse(ArrowJunctionXML)
                For Each Junction As System.Xml.Linq.XElement In ReturnXML.Elements("junction")
                    If Junction.Element("type").Value = "HEAT_EXCH" Then
                        ArrowJctTag = Junction.Element("number").Value
                        ArrowJctName = Junction.Element("name").Value
                        ArrowJctList.Add(CInteger(ArrowJctTag), "J" & ArrowJctTag & " (" & ArrowJctName & ")")
                    End If
                Next
            Catch ex As Exception
                Msg = "Could not retrieve Arrow's Heat Exchangers"
                ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try

            'Check that fathom and Arrow junctions exist, then validate the links and get basic data for them.
            For i As Integer = 1 To NumberofLinks
                ' Slots holding Nothing are skipped. Otherwise both junction numbers are copied
                ' into the per-link arrays and must appear in the lists just built, or Run stops
                ' with a message naming the missing junction.
                If Me.HeatExchangerLinkObj(i) Is Nothing Then Continue For
                With Me.HeatExchangerLinkObj(i)
                    FathomHeatExchangers(i) = .FathomJctTag
                    ArrowHeatExchangers(i) = .ArrowJctTag
                    If Not FathomJctList.ContainsKey(FathomHeatExchangers(i)) Then
                        Msg = "Fathom heat exchanger " & HeatExchangerLinkObj(i).FathomJctName & " does not exist. Please check thermal links and rerun."
                        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    If Not ArrowJctList.ContainsKey(ArrowHeatExchangers(i)) Then
                        Msg = "Arrow heat exchanger " & HeatExchangerLinkObj(i).ArrowJctName & " does not exist. Please check thermal links and rerun."
                        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                End With
                ' The reply carries its value at Get/Parameter/value. The text ERR marks an
                ' API-side failure and is turned into an exception, so that this stage's marker
                ' gets set.
                Try
                    'Check that it is a valid Fathom Thermal Mode. Valid Thermal Mode must allow secondary input. We will assume that any Thermal Model that allows secondary input, also calculates an Overall HT Coef.
                    CurrentValue = FathomAPI.AFTAPIGetHeatExchangerInputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.ThermalModel, "")
                    CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                    If CurrentUnits = "ERR" Then Throw New Exception
                    ' HexEnum values 1 to 6 pass as models with secondary input. Any other value
                    ' passes only if it is HexHeatInConstant, which sets the constant-heat-rate
                    ' flag for this link.
                    FathomThermalModel = HeatExchTypeEnumFromName(CurrentUnits)
                    If FathomThermalModel < 1 OrElse FathomThermalModel > 6 Then
                        If FathomThermalModel = HexEnum.HexHeatInConstant Then
                            FathomConstantHeatRate(i) = True
                        Else
                            FathomConstantHeatRate(i) = False
                            Msg = "Fathom heat exchanger " & HeatExchangerLinkObj(i).FathomJctName & " is not a valid Thermal Model. Thermal Model must allow Secondary Fluid Data input or be Specified Heat Rate In Constant."
                            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub

                        End If
                    End If
                Catch ex As Exception
                    HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.FathomFailedToReadThermalModel
                    Throw New Exception()
                End Try
                Try
                    ' The ArrowAPI junction always receives secondary-fluid data, so its model
                    ' must be in the 1 to 6 range with no constant-heat-rate exception.
                    CurrentValue = ArrowAPI.AFTAPIGetHeatExchangerInputValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ThermalModel, "")
                    CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                    If CurrentUnits = "ERR" Then Throw New Exception
                    ArrowThermalModel = HeatExchTypeEnumFromName(CurrentUnits)
                    'Check that it is a valid Arrow Thermal Mode
                    If ArrowThermalModel < 1 OrElse ArrowThermalModel > 6 Then
                        Msg = "Arrow heat exchanger " & HeatExchangerLinkObj(i).ArrowJctName & " is not a valid Thermal Model. Thermal Model must allow Secondary Fluid Data input."
                        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Catch ex As Exception
                    HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.ArrowFailedToReadThermalModel
                    Throw New Exception()
                End Try
                'Both Thermal Models must be the same, unless the Fathom model is set to "specified heat rate in constant"
                If (FathomThermalModel <> ArrowThermalModel) AndAlso Not FathomConstantHeatRate(i) Then
                    Msg = "Fathom heat exchanger " & HeatExchangerLinkObj(i).FathomJctName & " is linked to Arrow heat exchanger " & HeatExchangerLinkObj(i).ArrowJctName & ", but has a different Thermal Model other than Specified Heat Rate In Constant."
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Else
                    ' The FathomAPI Overall U mode is read only when that junction takes secondary
                    ' data. For a constant-heat-rate link it stays at its default and is not
                    ' compared.
                    If Not FathomConstantHeatRate(i) Then
                        Try
                            CurrentValue = FathomAPI.AFTAPIGetHeatExchangerInputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.OverallUCalculationMode, "")
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            FathomOverallUCalcMode(i) = UCalculationModeEnumFromName(CurrentUnits)
                            'If the calculation mode is set to Vary With Flow, then it is not OK.
                            If FathomOverallUCalcMode(i) = HeatExchanger.OverallUMode.VaryWithFlow Then
                                Msg = "Fathom heat exchanger " & HeatExchangerLinkObj(i).FathomJctName & " has its Overall Heat Transfer Coefficient set Variable Vs Flow. This option cannot be used with Thermal Linking."
                                ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                        Catch ex As Exception
                            HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.FathomFailedToReadOverallUCalculationMode
                            Throw New Exception()
                        End Try
                    End If
                    Try
                        ' The ArrowAPI mode is read for each link, because its Estimated setting
                        ' decides whether convection coefficients are read and written on that
                        ' side.
                        CurrentValue = ArrowAPI.AFTAPIGetHeatExchangerInputValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.OverallUCalculationMode, "")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        ArrowOverallUCalcMode(i) = UCalculationModeEnumFromName(CurrentUnits)
                        'If the calculation mode is set to Vary With Flow, then it is not OK.
                        If ArrowOverallUCalcMode(i) = HeatExchanger.OverallUMode.VaryWithFlow Then
                            Msg = "Arrow heat exchanger " & HeatExchangerLinkObj(i).ArrowJctName & " has its Overall Heat Transfer Coefficient set Variable Vs Flow. This option cannot be used with Thermal Linking."
                            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Catch ex As Exception
                        HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.ArrowFailedToReadOverallUCalculationMode
                        Throw New Exception()
                    End Try
                    'Both Overall U Calculation Modes must be the same, unless the Fathom model is set to "specified heat rate in constant"
                    If Not FathomConstantHeatRate(i) Then
                        ' The two modes must match. When both are Estimated, the FathomAPI
                        ' reference data is read in this branch.
                        If FathomOverallUCalcMode(i) <> ArrowOverallUCalcMode(i) Then
                            Msg = "Fathom heat exchanger " & HeatExchangerLinkObj(i).FathomJctName & " is linked to Arrow heat exchanger " & HeatExchangerLinkObj(i).ArrowJctName & ", but has a different Overall Heat Transfer Coefficient calculation mode."
                            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        ElseIf FathomOverallUCalcMode(i) = HeatExchanger.OverallUMode.Estimated Then
                            Try
                                CurrentValue = FathomAPI.AFTAPIGetHeatExchangerInputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.ReferenceConvectionCoefficient, "")
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                                PreviousLocalInputUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                                ' Multiplying by the factor for the reply's own units gives
                                ' Btu/hr-ft2-R, whatever units the user entered.
                                FathomRefOvrllHTCof(i) = CDbl(CurrentUnits) * Convert_To_Btu_p_hr_ft2_R(PreviousLocalInputUnits)
                            Catch ex As Exception
                                Throw New Exception()
                            End Try
                            Try
                                CurrentValue = FathomAPI.AFTAPIGetHeatExchangerInputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.ReferenceMassFlow, "")
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                                PreviousLocalInputUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                                FathomRefHTMassFlow(i) = CDbl(CurrentUnits) * Units.Convert_To_lbm_s(PreviousLocalInputUnits)
                            Catch ex As Exception
                                Throw New Exception()
                            End Try
                            Try
                                CurrentValue = FathomAPI.AFTAPIGetHeatExchangerInputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.ReferenceDynamicViscosity, "")
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                                PreviousLocalInputUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                                FathomRefDyn_Visc(i) = CDbl(CurrentUnits) * Units.Convert_To_lbm_p_sec_ft(PreviousLocalInputUnits)
                            Catch ex As Exception
                                Throw New Exception()
                            End Try
                            Try
                                CurrentValue = FathomAPI.AFTAPIGetHeatExchangerInputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.ReynoldRatioExponent, "")
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                                FathomReyn_Ratio_Exp(i) = CSng(CurrentUnits)
                            Catch ex As Exception
                                Throw New Exception()
                            End Try
                        End If
                    End If
                    ' ArrowAPI reference data is read whenever that junction is Estimated,
                    ' including links whose FathomAPI side is constant heat rate.
                    If ArrowOverallUCalcMode(i) = HeatExchanger.OverallUMode.Estimated Then
                        Try
                            CurrentValue = ArrowAPI.AFTAPIGetHeatExchangerInputValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ReferenceConvectionCoefficient, "")
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            PreviousLocalInputUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                            ArrowRefOvrllHTCof(i) = CDbl(CurrentUnits) * Convert_To_Btu_p_hr_ft2_R(PreviousLocalInputUnits)
                        Catch ex As Exception
                            Throw New Exception()
                        End Try
                        Try
                            CurrentValue = ArrowAPI.AFTAPIGetHeatExchangerInputValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ReferenceMassFlow, "")
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            PreviousLocalInputUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                            ArrowRefHTMassFlow(i) = CDbl(CurrentUnits) * Units.Convert_To_lbm_s(PreviousLocalInputUnits)
                        Catch ex As Exception
                            Throw New Exception()
                        End Try
                        Try
                            CurrentValue = ArrowAPI.AFTAPIGetHeatExchangerInputValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ReferenceDynamicViscosity, "")
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            PreviousLocalInputUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                            ArrowRefDyn_Visc(i) = CDbl(CurrentUnits) * Units.Convert_To_lbm_p_sec_ft(PreviousLocalInputUnits)
                        Catch ex As Exception
                            Throw New Exception()
                        End Try
                        Try
                            CurrentValue = ArrowAPI.AFTAPIGetHeatExchangerInputValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ReynoldRatioExponent, "")
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            ArrowReyn_Ratio_Exp(i) = CSng(CurrentUnits)
                        Catch ex As Exception
                            Throw New Exception()
                        End Try
                    End If
                End If
                Try
                    'Get initial secondary inputs so that the units can be reset for both Fathom and Arrow at the end
                    If FathomConstantHeatRate(i) Then
                        ' Only the units are kept from these reads. A constant-heat-rate junction
                        ' needs just its heat-rate units. Otherwise the flow, specific-heat and
                        ' temperature units are kept, plus the convection units in Estimated mode.
                        CurrentValue = FathomAPI.AFTAPIGetHeatExchangerInputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.HeatRate, "")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        PreviousHeatRateInputUnits(i) = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                    Else
                        CurrentValue = FathomAPI.AFTAPIGetHeatExchangerInputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.SecFlow, "")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        PreviousFluidInputUnits_F_SecMassFlow(i) = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                        CurrentValue = FathomAPI.AFTAPIGetHeatExchangerInputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.SecSpecHeat, "")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        PreviousTemperatureInputUnits_F_SecSpecificHeat(i) = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                        CurrentValue = FathomAPI.AFTAPIGetHeatExchangerInputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.SecTemp, "")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        PreviousTemperatureInputUnits_F_SecTemperatureIn(i) = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                        If FathomOverallUCalcMode(i) = HeatExchanger.OverallUMode.Estimated Then
                            CurrentValue = FathomAPI.AFTAPIGetHeatExchangerInputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.SecConvectCoef, "")
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            PreviousConvectionInputUnits_F_SecConvectionCoef(i) = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                        End If
                    End If
                Catch ex As Exception
                    HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.FathomFailedToReadUnits
                    Throw New Exception()
                End Try
                Try
                    ' All three ArrowAPI secondary units are captured for each link, since the
                    ' ArrowAPI junction is written secondary data on every pass.
                    CurrentValue = ArrowAPI.AFTAPIGetHeatExchangerInputValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecFlow, "")
                    CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                    If CurrentUnits = "ERR" Then Throw New Exception
                    PreviousFluidInputUnits_A_SecMassFlow(i) = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                    CurrentValue = ArrowAPI.AFTAPIGetHeatExchangerInputValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecSpecHeat, "")
                    CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                    If CurrentUnits = "ERR" Then Throw New Exception
                    PreviousTemperatureInputUnits_A_SecSpecificHeat(i) = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                    CurrentValue = ArrowAPI.AFTAPIGetHeatExchangerInputValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecTemp, "")
                    CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                    If CurrentUnits = "ERR" Then Throw New Exception
                    PreviousTemperatureInputUnits_A_SecTemperatureIn(i) = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                    If ArrowOverallUCalcMode(i) = HeatExchanger.OverallUMode.Estimated Then
                        CurrentValue = ArrowAPI.AFTAPIGetHeatExchangerInputValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecConvectCoef, "")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        PreviousConvectionInputUnits_A_SecConvectionCoef(i) = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                    End If
                Catch ex As Exception
                    HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.ArrowFailedToReadUnits
                    ' A bare Throw rethrows the original exception. The outer Catch still reports
                    ' by the stage marker set just before it.
                    Throw
                End Try
                'Get initial return pipe data for the calculation
                'Find Fathom or Arrow pipes into inlet and outlet
                Try
                    ' The call with 1 fills the NegativeFlow tag and the call with -1 fills the
                    ' PositiveFlow tag. These are the pipes read after each run.
                    CurrentValue = FathomAPI.AFTAPIGetPipeTagsForJunction(FathomHeatExchangers(i), 1)
                    CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                    If CurrentUnits = "ERR" Then Throw New Exception
                    FathomPipeTagsWithNegativeFlow(i) = CInteger(CurrentUnits)
                    CurrentValue = FathomAPI.AFTAPIGetPipeTagsForJunction(FathomHeatExchangers(i), -1)
                    CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                    If CurrentUnits = "ERR" Then Throw New Exception
                    FathomPipeTagsWithPositiveFlow(i) = CInteger(CurrentUnits)
                Catch ex As Exception
                    HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.FathomFailedToReadValue
                    Throw
                End Try
                Try
                    CurrentValue = ArrowAPI.AFTAPIGetPipeTagsForJunction(ArrowHeatExchangers(i), 1)
                    CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                    If CurrentUnits = "ERR" Then Throw New Exception
                    ArrowPipeTagsWithNegativeFlow(i) = CInteger(CurrentUnits)
                    CurrentValue = ArrowAPI.AFTAPIGetPipeTagsForJunction(ArrowHeatExchangers(i), -1)
                    CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                    If CurrentUnits = "ERR" Then Throw New Exception
                    ArrowPipeTagsWithPositiveFlow(i) = CInteger(CurrentUnits)
                Catch ex As Exception
                    HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.ArrowFailedToReadValue
                    Throw
                End Try
            Next

            'Finally, lock both models
            FathomAPI.AFTAPILockModel()
            ' Both models are locked only after all checks pass. Any later exit path reaches
            ' Finally, which unlocks them.
            ArrowAPI.AFTAPILockModel()

            'Set initial maximum out-of-tolerance heat rate difference and start the timer.
            MaxOutOfTolerance = 0
            Dim Link As Integer
            For Link = 1 To NumberofLinks
                MaxOutOfTolerance = Maximum(MaxOutOfTolerance, Math.Abs((LastConvergedValue_F_HeatRate_BtuPerSec(Link) + LastConvergedValue_A_HeatRate_BtuPerSec(Link)) / LastConvergedValue_A_HeatRate_BtuPerSec(Link)))
            Next
            ProgressForm.StartTimer(5)
            Msg = "Starting Thermal Link iteration"
            UpdateIterationProgressForm(ProgressForm, 0, 0, MaxOutOfTolerance, RelativeHeatRateTolerance, False, False, Msg)

            'Start the iterations. There can be up to 20 iterations.
            For Iter = 1 To 20
                ' Closing the progress form stops the iteration: both models are unlocked and the
                ' timer is stopped before leaving, and Finally then issues the unlock again.
                If Not ProgressForm.Visible Then
                    FathomAPI.AFTAPIUnlockModel()
                    ArrowAPI.AFTAPIUnlockModel()
                    RunTimeElapsed.Stop()
                    Exit Sub
                End If
                ' Both counters rise once per pass, so they are equal at the end of each pass;
                ' they are passed separately only for display.
                FathomIterationNumber += 1
                'Run Fathom
                UpdateIterationProgressForm(ProgressForm, FathomIterationNumber, ArrowIterationNumber, MaxOutOfTolerance, RelativeHeatRateTolerance, True, False, "Running Fathom")
                Application.DoEvents()
                ' A pause takes effect only between API calls: here, before the FathomAPI run, and
                ' again after each run.
                CatchIfPaused(ProgressForm)
                Try
                    ' AFTAPIStartRun returns text. A value of -2 means failure, and text that CDbl
                    ' cannot read also throws, so both end up under FathomFailedToRun with the
                    ' pass number in the message.
                    CurrentUnits = FathomAPI.AFTAPIStartRun(True)
                    If CDbl(CurrentUnits) = -2.0# Then
                        Throw New Exception
                    End If
                Catch ex As Exception
                    HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.FathomFailedToRun
                    Msg = "Fathom failed to converge. Thermal Link iteration failed."
                    UpdateIterationProgressForm(ProgressForm, FathomIterationNumber, ArrowIterationNumber, MaxOutOfTolerance, RelativeHeatRateTolerance, False, False, Msg)
                    Throw
                End Try
                'Now Fathom is run.
                Application.DoEvents()
                CatchIfPaused(ProgressForm)
                ArrowIterationNumber += 1
                ' The ArrowAPI counter is raised before that model runs, so the form shows the
                ' pass in progress.
                UpdateIterationProgressForm(ProgressForm, FathomIterationNumber, ArrowIterationNumber, MaxOutOfTolerance, RelativeHeatRateTolerance, False, True, "Fathom converged")
                'Run Arrow with the new values.
                UpdateIterationProgressForm(ProgressForm, FathomIterationNumber, ArrowIterationNumber, MaxOutOfTolerance, RelativeHeatRateTolerance, False, True, "Running Arrow")
                Try
                    ' Same failure rule for the ArrowAPI run: a -2 result or unreadable text is
                    ' reported under ArrowFailedToRun.
                    CurrentUnits = ArrowAPI.AFTAPIStartRun(True)
                    If CDbl(CurrentUnits) = -2.0# Then
                        Throw New Exception
                    End If
                Catch ex As Exception
                    HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.ArrowFailedToRun
                    Msg = "Arrow failed to converge. Thermal Link iteration failed."
                    UpdateIterationProgressForm(ProgressForm, FathomIterationNumber, ArrowIterationNumber, MaxOutOfTolerance, RelativeHeatRateTolerance, False, False, Msg)
                    Throw
                End Try
                Application.DoEvents()
                CatchIfPaused(ProgressForm)
                UpdateIterationProgressForm(ProgressForm, FathomIterationNumber, ArrowIterationNumber, MaxOutOfTolerance, RelativeHeatRateTolerance, False, False, "Arrow converged")
                'Get returned pipe values 
                For i As Integer = 1 To NumberofLinks
                    'Get Fathom return pipe values
                    Try
                        ' Results are requested in fixed base units (lbm/sec, deg. R, Btu/lbm-R,
                        ' Btu/s). That puts every value read here in base units before the
                        ' conversion step that follows the convergence test.
                        CurrentValue = FathomAPI.AFTAPIGetPipeOutputValue(FathomPipeTagsWithNegativeFlow(i), AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        LastConvergedValue_F_SecMassFlow(i) = CDouble(CurrentUnits)
                        CurrentValue = FathomAPI.AFTAPIGetPipeOutputValue(FathomPipeTagsWithNegativeFlow(i), AFTAPIParameters.APIParamPipeOutput.TemperatureStagnationOutlet, "deg. R")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        LastConvergedValue_F_SecTemperatureIn(i) = CDouble(CurrentUnits)
                        CurrentValue = FathomAPI.AFTAPIGetPipeOutputValue(FathomPipeTagsWithNegativeFlow(i), AFTAPIParameters.APIParamPipeOutput.SpecificHeatAverage, "Btu/lbm-R")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        FathomSpecificHeat_NegativeFlowPipe(i) = CDouble(CurrentUnits)
                        CurrentValue = FathomAPI.AFTAPIGetPipeOutputValue(FathomPipeTagsWithPositiveFlow(i), AFTAPIParameters.APIParamPipeOutput.SpecificHeatAverage, "Btu/lbm-R")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        FathomSpecificHeat_PositiveFlowPipe(i) = CDouble(CurrentUnits)
                        ' The two pipes' average specific heats are combined by Avg_D into one
                        ' value for the link.
                        LastConvergedValue_F_SecSpecificHeat(i) = Avg_D(FathomSpecificHeat_NegativeFlowPipe(i), FathomSpecificHeat_PositiveFlowPipe(i))
                        ' Heat rate into the FathomAPI junction in Btu/s; its sum with the
                        ' ArrowAPI heat rate drives the convergence test.
                        CurrentValue = FathomAPI.AFTAPIGetHeatExchangerOutputValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerOutput.HeatRateIn, "Btu/s")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        LastConvergedValue_F_HeatRate_BtuPerSec(i) = CDouble(CurrentUnits)
                        'If the overall U calculation mode is estimation, we need to get the current Reynolds number for convection improvement estimation.
                        If Not FathomConstantHeatRate(i) Then
                            If FathomOverallUCalcMode(i) = HeatExchanger.OverallUMode.Estimated Then
                                ' The Reynolds numbers of both pipes are combined by Avg_D for the
                                ' scaling below. The step runs only for secondary-input junctions
                                ' in Estimated mode.
                                CurrentValue = FathomAPI.AFTAPIGetPipeOutputValue(FathomPipeTagsWithNegativeFlow(i), AFTAPIParameters.APIParamPipeOutput.ReynoldsNumberAverage, "")
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                                FathomReynolds_NegativeFlowPipe(i) = CDouble(CurrentUnits)
                                CurrentValue = FathomAPI.AFTAPIGetPipeOutputValue(FathomPipeTagsWithPositiveFlow(i), AFTAPIParameters.APIParamPipeOutput.ReynoldsNumberAverage, "")
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                                FathomReynolds_PositiveFlowPipe(i) = CDouble(CurrentUnits)
                                FathomAvgReynolds(i) = Avg_D(FathomReynolds_NegativeFlowPipe(i), FathomReynolds_PositiveFlowPipe(i))
                                ' The hydraulic diameter comes back in the model's own units,
                                ' which are read from the reply and converted to feet.
                                CurrentValue = FathomAPI.AFTAPIGetPipeOutputValue(FathomPipeTagsWithNegativeFlow(i), AFTAPIParameters.APIParamPipeOutput.DiameterHydraulic, "")
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                                PreviousLocalInputUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                                DiameterFeet = CSingle(CurrentUnits) * Convert_To_Feet(PreviousLocalInputUnits)
                                ' Reference Reynolds number Re = 4·m/(π·D·μ), built from the
                                ' reference flow and viscosity and this pipe's diameter. With 2
                                ' lbm/s, 0.0005 lbm/(ft-s) and 0.5 ft this gives
                                ' 2/0.0005·4/(π·0.5) ≈ 10186.
                                FathomRefReynolds(i) = CSng(FathomRefHTMassFlow(i) / FathomRefDyn_Visc(i) * 4.0# / (Math.PI * DiameterFeet))
                                ' The reference coefficient is scaled by (Re/Re_ref)^n. With a
                                ' reference of 100 Btu/hr-ft2-R, a Reynolds ratio of 2 and n =
                                ' 0.8, the result is 100·2^0.8 ≈ 174.1.
                                LastConvergedValue_F_SecConvectionCoef(i) = FathomRefOvrllHTCof(i) * (FathomAvgReynolds(i) / FathomRefReynolds(i)) ^ FathomReyn_Ratio_Exp(i)
                            End If
                        End If
                    Catch ex As Exception
                        HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.FathomFailedToReadValue
                        Throw
                    End Try
                    'Get Arrow return pipe values and return for use in Fathom
                    Try
                        ' Same readback from the ArrowAPI model. Here specific heat and Reynolds
                        ' number come from the outlet of the NegativeFlow pipe and the inlet of
                        ' the PositiveFlow pipe, rather than from pipe averages.
                        CurrentValue = ArrowAPI.AFTAPIGetPipeOutputValue(ArrowPipeTagsWithNegativeFlow(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamPipeOutput.MassFlowRate, "lbm/sec")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        LastConvergedValue_A_SecMassFlow(i) = CDouble(CurrentUnits)
                        CurrentValue = ArrowAPI.AFTAPIGetPipeOutputValue(ArrowPipeTagsWithNegativeFlow(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamPipeOutput.TemperatureStagnationOutlet, "deg. R")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        LastConvergedValue_A_SecTemperatureIn(i) = CDouble(CurrentUnits)
                        CurrentValue = ArrowAPI.AFTAPIGetPipeOutputValue(ArrowPipeTagsWithNegativeFlow(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamPipeOutput.SpecificHeatOutlet, "Btu/lbm-R")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        ArrowSpecificHeat_NegativeFlowPipe(i) = CDouble(CurrentUnits)
                        CurrentValue = ArrowAPI.AFTAPIGetPipeOutputValue(ArrowPipeTagsWithPositiveFlow(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamPipeOutput.SpecificHeatInlet, "Btu/lbm-R")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        ArrowSpecificHeat_PositiveFlowPipe(i) = CDouble(CurrentUnits)
                        LastConvergedValue_A_SecSpecificHeat(i) = Avg_D(ArrowSpecificHeat_NegativeFlowPipe(i), ArrowSpecificHeat_PositiveFlowPipe(i))
                        CurrentValue = ArrowAPI.AFTAPIGetHeatExchangerOutputValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerOutput.HeatRateIn, "Btu/s")
                        CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                        If CurrentUnits = "ERR" Then Throw New Exception
                        LastConvergedValue_A_HeatRate_BtuPerSec(i) = CDouble(CurrentUnits)
                        'If the overall U calculation mode is estimation, we need to get the current Reynolds number for convection improvement estimation.
                        If ArrowOverallUCalcMode(i) = HeatExchanger.OverallUMode.Estimated Then
                            CurrentValue = ArrowAPI.AFTAPIGetPipeOutputValue(ArrowPipeTagsWithNegativeFlow(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamPipeOutput.ReynoldsNumberOutlet, "")
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            ArrowReynolds_NegativeFlowPipe(i) = CDouble(CurrentUnits)
                            CurrentValue = ArrowAPI.AFTAPIGetPipeOutputValue(ArrowPipeTagsWithPositiveFlow(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamPipeOutput.ReynoldsNumberInlet, "")
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            ArrowReynolds_PositiveFlowPipe(i) = CDouble(CurrentUnits)
                            ArrowAvgReynolds(i) = Avg_D(ArrowReynolds_NegativeFlowPipe(i), ArrowReynolds_PositiveFlowPipe(i))
                            CurrentValue = ArrowAPI.AFTAPIGetPipeOutputValue(ArrowPipeTagsWithNegativeFlow(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamPipeOutput.DiameterHydraulic, "")
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            PreviousLocalInputUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Get").Element("Parameter").Element("units").Value
                            DiameterFeet = CSingle(CurrentUnits) * Convert_To_Feet(PreviousLocalInputUnits)
                            ' Same Reynolds scaling, using the ArrowAPI reference data and this
                            ' pipe's diameter.
                            ArrowRefReynolds(i) = CSng(ArrowRefHTMassFlow(i) / ArrowRefDyn_Visc(i) * 4.0# / (Math.PI * DiameterFeet))
                            LastConvergedValue_A_SecConvectionCoef(i) = ArrowRefOvrllHTCof(i) * (ArrowAvgReynolds(i) / ArrowRefReynolds(i)) ^ ArrowReyn_Ratio_Exp(i)
                        End If
                    Catch ex As Exception
                        HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.ArrowFailedToReadValue
                        Throw
                    End Try
                Next

                'Calculate the maximum relative heat rate differences and reset the new heat rate in Fathom and the new heat rate out of Arrow based on the maximum heat rate difference.
                MaxOutOfTolerance = 0
                ' Mismatch test: the heat rates into the two junctions should cancel, so F + A is
                ' compared with A. F = 100 Btu/s and A = -99 Btu/s give |1/-99| ≈ 0.0101, above
                ' the 0.001 default, so another pass runs. F = 100 and A = -99.95 give ≈ 0.0005,
                ' and the loop exits.
                For Link = 1 To NumberofLinks
                    MaxOutOfTolerance = Maximum(MaxOutOfTolerance, Math.Abs((LastConvergedValue_F_HeatRate_BtuPerSec(Link) + LastConvergedValue_A_HeatRate_BtuPerSec(Link)) / LastConvergedValue_A_HeatRate_BtuPerSec(Link)))
                Next
                ' The test is strict, so a mismatch exactly equal to the tolerance still runs
                ' another pass.
                If MaxOutOfTolerance < RelativeHeatRateTolerance Then
                    'If the heat rate difference is less than the maximum relative difference, then we have converged
                    Exit For
                Else
                    ' The empty message refreshes the mismatch shown without adding a list entry.
                    UpdateIterationProgressForm(ProgressForm, FathomIterationNumber, ArrowIterationNumber, MaxOutOfTolerance, RelativeHeatRateTolerance, False, False, "")
                    For i As Integer = 1 To NumberofLinks
                        ' FathomAPI values move from base units into the units the ArrowAPI user
                        ' entered, by multiplying with a factor. Temperature goes through
                        ' ConvertTemperature from deg. R instead, since a temperature scale needs
                        ' an offset and not just a factor.
                        LastConvergedValue_F_SecMassFlow(i) = LastConvergedValue_F_SecMassFlow(i) * Units.Convert_from_lbm_s(PreviousFluidInputUnits_A_SecMassFlow(i))
                        LastConvergedValue_F_SecTemperatureIn(i) = ConvertTemperature(CSng(LastConvergedValue_F_SecTemperatureIn(i)), "deg. R", PreviousTemperatureInputUnits_A_SecTemperatureIn(i))
                        LastConvergedValue_F_SecSpecificHeat(i) = LastConvergedValue_F_SecSpecificHeat(i) * Units.Convert_From_Btu_p_lbm_R(PreviousTemperatureInputUnits_A_SecSpecificHeat(i))
                        If Not FathomConstantHeatRate(i) Then
                            If FathomOverallUCalcMode(i) = HeatExchanger.OverallUMode.Estimated Then
                                LastConvergedValue_F_SecConvectionCoef(i) = LastConvergedValue_F_SecConvectionCoef(i) * Units.Convert_From_Btu_p_hr_ft2_R(PreviousConvectionInputUnits_A_SecConvectionCoef(i))
                            End If
                        End If
                        ' Constant heat rate: the FathomAPI junction receives the ArrowAPI heat
                        ' rate with its sign flipped, converted from Btu/s into the FathomAPI
                        ' user's units. For example, A = -50 Btu/s becomes +50 Btu/s before
                        ' conversion.
                        If FathomConstantHeatRate(i) Then
                            CurrentValue_F_HeatRate_BtuPerSec(i) = LastConvergedValue_A_HeatRate_BtuPerSec(i) * -1.0# * Units.Convert_From_Btu_p_s(PreviousHeatRateInputUnits(i))
                        Else
                            ' Otherwise the ArrowAPI values move into the FathomAPI user's units
                            ' the same way. With constant heat rate they stay in base units,
                            ' because they are not written.
                            LastConvergedValue_A_SecMassFlow(i) = LastConvergedValue_A_SecMassFlow(i) * Units.Convert_from_lbm_s(PreviousFluidInputUnits_F_SecMassFlow(i))
                            LastConvergedValue_A_SecTemperatureIn(i) = ConvertTemperature(CSng(LastConvergedValue_A_SecTemperatureIn(i)), "deg. R", PreviousTemperatureInputUnits_F_SecTemperatureIn(i))
                            LastConvergedValue_A_SecSpecificHeat(i) = LastConvergedValue_A_SecSpecificHeat(i) * Units.Convert_From_Btu_p_lbm_R(PreviousTemperatureInputUnits_F_SecSpecificHeat(i))
                            If ArrowOverallUCalcMode(i) = HeatExchanger.OverallUMode.Estimated Then
                                LastConvergedValue_A_SecConvectionCoef(i) = LastConvergedValue_A_SecConvectionCoef(i) * Units.Convert_From_Btu_p_hr_ft2_R(PreviousConvectionInputUnits_F_SecConvectionCoef(i))
                            End If
                        End If
                        'Set Fathom values
                        Try
                            ' Each write reply is checked at Set/Parameter/value, and ERR aborts
                            ' the run under FathomFailedToSetValue.
                            If FathomConstantHeatRate(i) Then
                                CurrentValue = FathomAPI.AFTAPISetHeatExchangerValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.HeatRate, CStr(CurrentValue_F_HeatRate_BtuPerSec(i)), PreviousHeatRateInputUnits(i))
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Set").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                            Else
                                CurrentValue = FathomAPI.AFTAPISetHeatExchangerValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.SecFlow, CStr(LastConvergedValue_A_SecMassFlow(i)), PreviousFluidInputUnits_F_SecMassFlow(i))
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Set").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                                CurrentValue = FathomAPI.AFTAPISetHeatExchangerValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.SecTemp, CStr(LastConvergedValue_A_SecTemperatureIn(i)), PreviousTemperatureInputUnits_F_SecTemperatureIn(i))
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Set").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                                CurrentValue = FathomAPI.AFTAPISetHeatExchangerValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.SecSpecHeat, CStr(LastConvergedValue_A_SecSpecificHeat(i)), PreviousTemperatureInputUnits_F_SecSpecificHeat(i))
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Set").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                                If FathomOverallUCalcMode(i) = HeatExchanger.OverallUMode.Estimated Then
                                    CurrentValue = FathomAPI.AFTAPISetHeatExchangerValue(FathomHeatExchangers(i), AFTAPIParameters.APIParamJunctionHeatExchangerInput.SecConvectCoef, CStr(LastConvergedValue_A_SecConvectionCoef(i)), PreviousConvectionInputUnits_F_SecConvectionCoef(i))
                                    CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Set").Element("Parameter").Element("value").Value
                                    If CurrentUnits = "ERR" Then Throw New Exception
                                End If
                            End If
                        Catch ex As Exception
                            HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.FathomFailedToSetValue
                            Throw
                        End Try
                        'Set Arrow values
                        Try
                            ' The ArrowAPI junction gets the FathomAPI flow, temperature and
                            ' specific heat for each link, plus the convection coefficient when it
                            ' is Estimated, all in the ArrowAPI user's units.
                            CurrentValue = ArrowAPI.AFTAPISetHeatExchangerValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecFlow, CStr(LastConvergedValue_F_SecMassFlow(i)), PreviousFluidInputUnits_A_SecMassFlow(i))
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Set").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            CurrentValue = ArrowAPI.AFTAPISetHeatExchangerValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecTemp, CStr(LastConvergedValue_F_SecTemperatureIn(i)), PreviousTemperatureInputUnits_A_SecTemperatureIn(i))
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Set").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            CurrentValue = ArrowAPI.AFTAPISetHeatExchangerValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecSpecHeat, CStr(LastConvergedValue_F_SecSpecificHeat(i)), PreviousTemperatureInputUnits_A_SecSpecificHeat(i))
                            CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Set").Element("Parameter").Element("value").Value
                            If CurrentUnits = "ERR" Then Throw New Exception
                            If ArrowOverallUCalcMode(i) = HeatExchanger.OverallUMode.Estimated Then
                                CurrentValue = ArrowAPI.AFTAPISetHeatExchangerValue(ArrowHeatExchangers(i), CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecConvectCoef, CStr(LastConvergedValue_F_SecConvectionCoef(i)), PreviousConvectionInputUnits_A_SecConvectionCoef(i))
                                CurrentUnits = System.Xml.Linq.XElement.Parse(CurrentValue).Element("Set").Element("Parameter").Element("value").Value
                                If CurrentUnits = "ERR" Then Throw New Exception
                            End If
                        Catch ex As Exception
                            HeatExchangerLinkingErrorLocation = HeatExchangerLinkingError.ArrowFailedToSetValue
                            Throw
                        End Try
                    Next i
                End If
            Next
            ' Text posted into both models as an information message describing the outcome.
            Dim Msg1 As String
            ' Iter is 21 only when the loop ran all 20 passes without meeting the tolerance.
            If Iter > 20 Then
                'The thermal links failed to converge
                Msg = "Maximum Iterations hit. Converged within looser tolerance than target."
                ' With the run over, only View Output stays enabled; Pause and Cancel are switched
                ' off.
                With ProgressForm
                    .BTN_ViewOutput.Enabled = True
                    .BTN_Pause.Enabled = False
                    .BTN_Cancel.Enabled = False
                End With
                Try
                    ' Fractions are printed as percentages by multiplying by 100, so a 0.001
                    ' tolerance prints as 0.1 and a 0.0123 mismatch as about 1.23 through
                    ' FormatNum. A failure to post the note to either model is ignored.
                    Msg1 = "Thermal Link was unable to reach the target tolerance of " & RelativeHeatRateTolerance * 100 & "%. The maximum difference in heat rate between linked heat exchangers is " & FormatNum(MaxOutOfTolerance * 100, 3, 0) & "%."
                    FathomAPI.AFTAPICreateInformationMessage(Msg1)
                    ArrowAPI.AFTAPICreateInformationMessage(Msg1)
                Catch ex As Exception
                    'do nothing
                End Try
            Else
                'The thermal links Converged
                Msg = "Thermal Link iteration converged"
                ' Same form state as the non-converged case; only the messages differ.
                With ProgressForm
                    .BTN_ViewOutput.Enabled = True
                    .BTN_Pause.Enabled = False
                    .BTN_Cancel.Enabled = False
                End With
                Try
                    Msg1 = "Thermal Link run converged. The convergence tolerance was " & RelativeHeatRateTolerance * 100 & "%."
                    FathomAPI.AFTAPICreateInformationMessage(Msg1)
                    ArrowAPI.AFTAPICreateInformationMessage(Msg1)
                Catch ex As Exception
                    'do nothing
                End Try

            End If
            ' The final refresh writes the outcome message to the form's list.
            UpdateIterationProgressForm(ProgressForm, FathomIterationNumber, ArrowIterationNumber, MaxOutOfTolerance, RelativeHeatRateTolerance, False, False, Msg)

        Catch ex As Exception
            ' Maps the recorded stage to a message. Stages tied to the iteration include Iter,
            ' which still reads 0 for failures during setup.
            Select Case HeatExchangerLinkingErrorLocation
                Case HeatExchangerLinkingError.FathomFailedToSetup
                    Msg = "Failed to connect to Fathom"
                Case HeatExchangerLinkingError.FathomFailedToRun
                    Msg = "Fathom failed to run on iteration " & Iter
                Case HeatExchangerLinkingError.FathomFailedToSetValue
                    Msg = "Fathom failed to change a value on iteration " & Iter
                Case HeatExchangerLinkingError.FathomFailedToReadValue
                    Msg = "Failed to read a value from Fathom on iteration " & Iter
                Case HeatExchangerLinkingError.FathomFailedToReadUnits
                    Msg = "Failed to read user-entered units for Fathom heat exhanger"
                Case HeatExchangerLinkingError.FathomFailedToReadThermalModel
                    Msg = "Failed to read Fathom heat exhanger's Thermal Model"
                Case HeatExchangerLinkingError.FathomFailedToReadOverallUCalculationMode
                    Msg = "Failed to read Fathom heat exhanger's Overall Heat Transfer Coefficient's calculation mode"
                Case HeatExchangerLinkingError.ArrowFailedToSetup
                    Msg = "Failed to connect to Arrow"
                Case HeatExchangerLinkingError.ArrowFailedToRun
                    Msg = "Arrow failed to run on iteration " & Iter
                Case HeatExchangerLinkingError.ArrowFailedToSetValue
                    Msg = "Arrow failed to change a value on iteration " & Iter
                Case HeatExchangerLinkingError.ArrowFailedToReadValue
                    Msg = "Failed to read a value from Arrow on iteration " & Iter
                Case HeatExchangerLinkingError.ArrowFailedToReadUnits
                    Msg = "Failed to read user-entered units for Arrow heat exhanger"
                Case HeatExchangerLinkingError.ArrowFailedToReadThermalModel
                    Msg = "Failed to read Arrow heat exhanger's Thermal Model"
                Case HeatExchangerLinkingError.ArrowFailedToReadOverallUCalculationMode
                    Msg = "Failed to read Arrow heat exhanger's Overall Heat Transfer Coefficient's calculation mode"
                Case HeatExchangerLinkingError.ArrowFailedToCheckIfModelDefined
                    Msg = "Failed to check if Arrow model is fully defined"
                Case Else
                    ' Case Else also covers NoError, where the exception's own message is the only
                    ' detail available.
                    Msg = "Unexpected error running thermal link: " & ex.Message
            End Select
            UpdateIterationProgressForm(ProgressForm, FathomIterationNumber, ArrowIterationNumber, MaxOutOfTolerance, RelativeHeatRateTolerance, False, False, Msg)
        Finally
            'Unlock Fathom and Arrow and stop timer
            Try
                ' New clients are made here because the ones used above are declared inside the
                ' Try block and are out of scope. Unlock errors are swallowed, so Finally never
                ' raises an exception of its own.
                Dim FathomAPI As New AFTAPI.AFTAPIService
                Dim ArrowAPI As New ArrowAPI.AFTAPIClient
                FathomAPI.AFTAPIUnlockModel()
                ArrowAPI.AFTAPIUnlockModel()
                If RunTimeElapsed IsNot Nothing Then
                    RunTimeElapsed.Stop()
                End If
            Catch

            End Try

        End Try

    End Sub
    ''' <summary>
    ''' Tells whether the local junction at JctIndex is used by a link, by matching each link's
    ''' FathomJctTag with that junction's Number. It returns False while linking is switched off,
    ''' and slots holding Nothing are skipped.
    ''' </summary>
    Public Function isFathomHeatExchangerLinked(JctIndex As Integer) As Boolean
        If RunCrossAppHXLinking Then
            For i As Integer = 1 To NumberofLinks
                If Me.HeatExchangerLinkObj(i) Is Nothing Then Continue For
                If Me.HeatExchangerLinkObj(i).FathomJctTag = JctObj(JctIndex).Number Then Return True
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' Builds number-to-text entries for the local heat-exchanger junctions. It returns an empty
    ''' list when there are no junctions or the component count at index 15 is zero. Otherwise
    ''' SortedObjects supplies the junction indexes in sorted order, and each entry is keyed by
    ''' Number with NumberAndName as its text.
    ''' </summary>
    Public Function GetFathomHeatExchangerList(Optional ShowErrors As Boolean = True) As SortedList(Of Integer, String)
        Dim k As Integer
        Dim JctIndexes(1) As Integer
        Dim JctList As New SortedList(Of Integer, String)
        Dim SortedCount As Integer
        If MaxJctIndex < 1 OrElse NumberOfComponentTypes(15) = 0 Then
            Return JctList
        End If
        'Sort Jcts
        SortedObjects(objtypesEnum.objtypeJct, sortsetEnum.sortsetJctType, SortedCount, JctIndexes, 15)
        'Select Heat Exchanger Junctions
        For k = 1 To SortedCount
            Dim JctIndex As Integer = JctIndexes(k)
            With JctObj(JctIndex)
                JctList.Add(.Number, .NumberAndName)
            End With
        Next k
        Return JctList
    End Function
    ''' <summary>
    ''' Asks the ArrowAPI host for its heat exchangers, keyed by junction number: J7 when the name
    ''' is empty, J7 (Name) otherwise. If the call or parsing fails, the entries gathered so far are
    ''' returned, after a message when ShowErrors is set, and no None entry is added. A successful
    ''' call that finds none returns the single entry with key 0 and text None.
    ''' </summary>
    Public Function GetArrowHeatExchangerList(Optional ShowErrors As Boolean = False) As SortedList(Of Integer, String)
        Dim JctList As New SortedList(Of Integer, String)
        Dim ArrowAPI As New ArrowAPI.AFTAPIClient
        Dim ArrowJunctionXML As String
        Dim ArrowJctTag As String
        Dim ArrowJctName As String
        Try
            ArrowJunctionXML = ArrowAPI.AFTAPIGetAllObjects()
            Dim ReturnXML As System.Xml.Linq.XElement = System.Xml.Linq.XElement.Parse(ArrowJunctionXML)
            For Each Junction As System.Xml.Linq.XElement In ReturnXML.Elements("junction")
                If Junction.Element("type").Value = "HEAT_EXCH" Then
                    ArrowJctTag = Junction.Element("number").Value
                    ArrowJctName = Junction.Element("name").Value
                    If ArrowJctName = "" Then
                        JctList.Add(CInteger(ArrowJctTag), "J" & ArrowJctTag)
                    Else
                        JctList.Add(CInteger(ArrowJctTag), "J" & ArrowJctTag & " (" & ArrowJctName & ")")
                    End If
                End If
            Next
        Catch ex As Exception
            If ShowErrors Then
                ShowMessage("Could not retrieve Arrow's Heat Exchangers", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return JctList
        End Try
        If JctList.Count = 0 Then
            JctList.Add(0, "None")
        End If
        Return JctList
    End Function
    ''' <summary>
    ''' Returns the ArrowAPI junction's thermal model as a HexEnum number, or -1 when the call
    ''' fails, the reply cannot be parsed or it reads ERR.
    ''' </summary>
    Public Function GetArrowHeatExchangerType(HXTag As Integer) As Integer
        Dim ArrowAPI As New ArrowAPI.AFTAPIClient
        Dim ArrowXML As String
        Dim ArrowValue As String
        Try
            ArrowXML = ArrowAPI.AFTAPIGetHeatExchangerInputValue(HXTag, CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ThermalModel, "")
            ArrowValue = System.Xml.Linq.XElement.Parse(ArrowXML).Element("Get").Element("Parameter").Element("value").Value
            If ArrowValue = "ERR" Then Throw New Exception
            GetArrowHeatExchangerType = HeatExchTypeEnumFromName(ArrowValue)
        Catch ex As Exception
            GetArrowHeatExchangerType = -1
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Same pattern for the Overall U calculation mode, returning -1 on any failure.
    ''' </summary>
    Public Function GetArrowOverallUCalculationMode(HXTag As Integer) As Integer
        Dim ArrowAPI As New ArrowAPI.AFTAPIClient
        Dim ArrowXML As String
        Dim ArrowValue As String
        Try
            ArrowXML = ArrowAPI.AFTAPIGetHeatExchangerInputValue(HXTag, CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.OverallUCalculationMode, "")
            ArrowValue = System.Xml.Linq.XElement.Parse(ArrowXML).Element("Get").Element("Parameter").Element("value").Value
            If ArrowValue = "ERR" Then Throw New Exception
            GetArrowOverallUCalculationMode = UCalculationModeEnumFromName(ArrowValue)
        Catch ex As Exception
            GetArrowOverallUCalculationMode = -1
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Reads the heat-transfer area and its units through the ByRef arguments. On an ERR reply Area
    ''' becomes -1 and Units keeps the caller's value. Exceptions are swallowed, so after any
    ''' failure Units keeps whatever the caller passed in.
    ''' </summary>
    Public Sub GetArrowHeatExchangerArea(HXTag As Integer, ByRef Area As Single, ByRef Units As String)
        Dim ArrowAPI As New ArrowAPI.AFTAPIClient
        Dim ArrowXML As String
        Dim ArrowValue As String
        Dim ArrowUnits As String
        Try
            ArrowXML = ArrowAPI.AFTAPIGetHeatExchangerInputValue(HXTag, CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.HTArea, "")
            ArrowValue = System.Xml.Linq.XElement.Parse(ArrowXML).Element("Get").Element("Parameter").Element("value").Value
            If ArrowValue = "ERR" Then
                Area = -1
                Throw New Exception
            End If
            Area = CSingle(ArrowValue)
            ArrowUnits = System.Xml.Linq.XElement.Parse(ArrowXML).Element("Get").Element("Parameter").Element("units").Value
            If ArrowValue = "ERR" Then
                Units = ""
                Throw New Exception
            End If
            Units = ArrowUnits
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for the overall heat-transfer coefficient: -1 on an ERR reply, and the caller's
    ''' Units kept on failure.
    ''' </summary>
    Public Sub GetArrowHeatExchangerOverallU(HXTag As Integer, ByRef OverallU As Single, ByRef Units As String)
        Dim ArrowAPI As New ArrowAPI.AFTAPIClient
        Dim ArrowXML As String
        Dim ArrowValue As String
        Dim ArrowUnits As String
        Try
            ArrowXML = ArrowAPI.AFTAPIGetHeatExchangerInputValue(HXTag, CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.OverallHTCoef, "")
            ArrowValue = System.Xml.Linq.XElement.Parse(ArrowXML).Element("Get").Element("Parameter").Element("value").Value
            If ArrowValue = "ERR" Then
                OverallU = -1
                Throw New Exception
            End If
            OverallU = CSingle(ArrowValue)
            ArrowUnits = System.Xml.Linq.XElement.Parse(ArrowXML).Element("Get").Element("Parameter").Element("units").Value
            If ArrowValue = "ERR" Then
                Units = ""
                Throw New Exception
            End If
            Units = ArrowUnits
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for the metal conduction coefficient.
    ''' </summary>
    Public Sub GetArrowHeatExchangerMetalConductivity(HXTag As Integer, ByRef Conductivity As Single, ByRef Units As String)
        Dim ArrowAPI As New ArrowAPI.AFTAPIClient
        Dim ArrowXML As String
        Dim ArrowValue As String
        Dim ArrowUnits As String
        Try
            ArrowXML = ArrowAPI.AFTAPIGetHeatExchangerInputValue(HXTag, CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.ConductionCoefficient, "")
            ArrowValue = System.Xml.Linq.XElement.Parse(ArrowXML).Element("Get").Element("Parameter").Element("value").Value
            If ArrowValue = "ERR" Then
                Conductivity = -1
                Throw New Exception
            End If
            Conductivity = CSingle(ArrowValue)
            ArrowUnits = System.Xml.Linq.XElement.Parse(ArrowXML).Element("Get").Element("Parameter").Element("units").Value
            If ArrowValue = "ERR" Then
                Units = ""
                Throw New Exception
            End If
            Units = ArrowUnits
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for the effective conductive length.
    ''' </summary>
    Public Sub GetArrowHeatExchangerEffConductiveLength(HXTag As Integer, ByRef ConductiveLength As Single, ByRef Units As String)
        Dim ArrowAPI As New ArrowAPI.AFTAPIClient
        Dim ArrowXML As String
        Dim ArrowValue As String
        Dim ArrowUnits As String
        Try
            ArrowXML = ArrowAPI.AFTAPIGetHeatExchangerInputValue(HXTag, CodeBase.ArrowAPI.AFTAPIParametersAPIParamJunctionHeatExchangerInput.EffectiveConductiveLength, "")
            ArrowValue = System.Xml.Linq.XElement.Parse(ArrowXML).Element("Get").Element("Parameter").Element("value").Value
            If ArrowValue = "ERR" Then
                ConductiveLength = -1
                Throw New Exception
            End If
            ConductiveLength = CSingle(ArrowValue)
            ArrowUnits = System.Xml.Linq.XElement.Parse(ArrowXML).Element("Get").Element("Parameter").Element("units").Value
            If ArrowValue = "ERR" Then
                Units = ""
                Throw New Exception
            End If
            Units = ArrowUnits
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Releases the links from the top slot down and resets the count. The array keeps its length
    ''' and mvarLinkID is not reset, so IDs issued later keep rising.
    ''' </summary>
    Friend Sub ClearLinks()
        Dim mcounter As Integer
        For mcounter = NumberofLinks To 1 Step -1
            mvarHeatExchangerLinkObj(mcounter) = Nothing
        Next mcounter
        NumberofLinks = 0
    End Sub
    ''' <summary>
    ''' Writes the [HEAT EXCHANGER LINK DATA] section as key= value lines in the order ReadAllData
    ''' reads them: the flag, the count, the tolerance, one Link#k line per link built by BuildData,
    ''' then the next link ID. The k in Link#k runs from 1 to NumberofLinks, so a reload recreates
    ''' the links in the same order.
    ''' </summary>
    Friend Sub SaveAllData(ByRef StreamWriter As System.IO.StreamWriter)
        Dim k As Integer
        Dim SepCharacter As String = GetSepTypeCharacter(SepTypeEnum.SepTypeComma)
        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[HEAT EXCHANGER LINK DATA]")
        StreamWriter.WriteLine("RunCrossAppHXLinking= " & CBooleanWrite(RunCrossAppHXLinking))
        StreamWriter.WriteLine("NumberofLinks= " & CDecimalWrite(CStr(NumberofLinks)))
        StreamWriter.WriteLine("RelativeHeatRateTolerance= " & CDecimalWrite(CStr(RelativeHeatRateTolerance)))
        For k = 1 To NumberofLinks
            StreamWriter.WriteLine("Link#" & k & "= " & HeatExchangerLinkObj(k).BuildData())
        Next k
        StreamWriter.WriteLine("Next Link ID= " & mvarLinkID)
    End Sub
    ''' <summary>
    ''' Linear search of the links by LinkID. It returns the 1-based index, or 0 when no link has
    ''' that ID.
    ''' </summary>
    Friend Function GetLinkIndexFromID(VarID As Integer) As Integer
        Dim i As Integer
        For i = 1 To NumberofLinks
            If HeatExchangerLinkObj(i).LinkID = VarID Then
                GetLinkIndexFromID = i
                Exit Function
            End If
        Next i
        Return 0
    End Function
    ''' <summary>
    ''' Copies the settings and creates new link objects filled by HeatExchangerLink.CopyMeFrom, so
    ''' the two managers do not share link instances. The ReDim discards the old array.
    ''' </summary>
    Friend Sub CopyMeFrom(OtherHeatExchangerLinkManager As HeatExchangerLinkManager_Cls)
        With OtherHeatExchangerLinkManager
            RunCrossAppHXLinking = .RunCrossAppHXLinking
            NumberofLinks = .NumberofLinks
            mvarLinkID = .mvarLinkID
            RelativeHeatRateTolerance = .RelativeHeatRateTolerance

            ReDim mvarHeatExchangerLinkObj(NumberofLinks)
            For i As Integer = 1 To NumberofLinks
                mvarHeatExchangerLinkObj(i) = New HeatExchangerLink
                mvarHeatExchangerLinkObj(i).CopyMeFrom(.mvarHeatExchangerLinkObj(i))
            Next
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the manager from saved lines. The code treats CurrentLinePosition &gt; 0 as "key
    ''' found", so a missing key keeps the current value. Links are recreated through AddLink, which
    ''' is why NumberofLinks starts at 0 and the saved count goes into NumberLinks. In EXE_Mode,
    ''' errors skip to the next statement.
    ''' </summary>
    Friend Sub ReadAllData(ByRef FileNum As Integer, ByRef ErrLocation As String)
        If EXE_Mode Then On Error Resume Next

        Dim CurrentLinePosition As Integer
        Dim RawData As String
        Dim IDCharName As String
        Dim LinkDefined As Integer

        CurrentLinePosition = 0
        ErrLocation = ""
        NumberofLinks = 0
        Dim NumberLinks As Integer

        ' Keys are requested in the same order SaveAllData writes them.
        GetInputLine("RunCrossAppHXLinking", CurrentLinePosition, RawData, ErrLocation)
        If CurrentLinePosition > 0 Then
            RunCrossAppHXLinking = CBoolean(RawData)
        End If

        GetInputLine("NumberofLinks", CurrentLinePosition, RawData, ErrLocation)
        If CurrentLinePosition > 0 Then
            NumberLinks = CInteger(RawData)
        End If

        GetInputLine("RelativeHeatRateTolerance", CurrentLinePosition, RawData, ErrLocation)
        If CurrentLinePosition > 0 Then
            RelativeHeatRateTolerance = CSingle(RawData)
        End If

        For i As Integer = 1 To NumberLinks
            IDCharName = "Link#" & CStr(i)
            GetInputLine(IDCharName, CurrentLinePosition, RawData, ErrLocation)
            ' AddLink returns the new slot, which ParseData fills from the saved text.
            LinkDefined = AddLink()
            HeatExchangerLinkObj(LinkDefined).ParseData(RawData)
        Next
        ' Fallback for when no Next Link ID line exists: one past the count, so 3 links give 4.
        mvarLinkID = NumberofLinks + 1

        GetInputLine("Next Link ID", CurrentLinePosition, RawData, ErrLocation)
        If CurrentLinePosition > 0 Then
            mvarLinkID = CInteger(RawData)
        End If
    End Sub

    ''' <summary>
    ''' Default property, so manager(i) returns link i. Any index outside 1 to NumberofLinks gives
    ''' Nothing instead of an error, which is what the Nothing checks in Run and
    ''' isFathomHeatExchangerLinked test for.
    ''' </summary>
    Friend Default ReadOnly Property HeatExchangerLinkObj(ByVal Index As Integer) As HeatExchangerLink
        Get
            HeatExchangerLinkObj = Nothing
            If Index > 0 And Index <= NumberofLinks Then HeatExchangerLinkObj = mvarHeatExchangerLinkObj(Index)
        End Get
    End Property
    ''' <summary>
    ''' Grows the array by one, fills the new slot with an empty link and returns its index. With 2
    ''' links the result is 3 and the array spans 0 to 3.
    ''' </summary>
    Friend Function AddLink() As Integer
        NumberofLinks += 1
        ReDim Preserve mvarHeatExchangerLinkObj(NumberofLinks)
        mvarHeatExchangerLinkObj(NumberofLinks) = New HeatExchangerLink
        AddLink = NumberofLinks
    End Function
    Friend Function GetLinkIDToUse() As Integer
        'Returns link id and increments mvarLinkID
        GetLinkIDToUse = mvarLinkID
        ' The counter is incremented only while below Integer.MaxValue, so it never overflows;
        ' once it reaches that value, the same ID is returned again.
        If mvarLinkID < Integer.MaxValue Then mvarLinkID = mvarLinkID + 1
    End Function
    ''' <summary>
    ''' Renumbers the FathomAPI side of each link that used OldTag and rebuilds its display text
    ''' from the junction at JctIndex. OldTag 5, NewTag 9 and junction name HX give J9 (HX).
    ''' ArrowAPI tags are left as they are.
    ''' </summary>
    Friend Sub ChangeHeatExchangerTag(OldTag As Integer, NewTag As Integer, JctIndex As Integer)
        If EXE_Mode Then On Error Resume Next
        For i As Integer = 1 To NumberofLinks
            With HeatExchangerLinkObj(i)
                If .FathomJctTag = OldTag Then
                    .FathomJctTag = NewTag
                    .FathomJctName = "J" & NewTag & " (" & JctObj(JctIndex).Name & ")"
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' Defaults: no links, first ID 1, tolerance 0.001, linking off.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        NumberofLinks = 0
        mvarLinkID = 1
        RelativeHeatRateTolerance = 0.001
        RunCrossAppHXLinking = False
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        ClearLinks()
    End Sub
    ''' <summary>
    ''' The finalizer releases the links through ClearLinks when the object is collected.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
    ''' <summary>
    ''' Grid column indexes: 0 is the fixed numbering column, and 1 and 2 hold the two junction
    ''' names. The grid is sized to the last index plus one.
    ''' </summary>
    Friend Enum grdHeatExchangerLinkEnum
        grdLinkColFixed
        grdLinkColFathomJctTag
        grdLinkColArrowJctTag
    End Enum
    ''' <summary>
    ''' Centres the fixed column and right-aligns the two name columns, looping over the enum range
    ''' from 1 to 2.
    ''' </summary>
    Friend Sub SetLinkGridAlignment(ByRef LocalGrid As AFTGrid)
        Dim ColIndex As Integer
        SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop, grdHeatExchangerLinkEnum.grdLinkColFixed, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
        For ColIndex = grdHeatExchangerLinkEnum.grdLinkColFathomJctTag To grdHeatExchangerLinkEnum.grdLinkColArrowJctTag
            SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, ColIndex, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
        Next
    End Sub
    ''' <summary>
    ''' Shows one row per link under a header row, so Rows is NumberofLinks + 1. RowData keeps each
    ''' row's LinkID, so a row maps back to its link through GetLinkIndexFromID. SetupGridLinks
    ''' clears the grid and resets it to the header row before the link rows are added.
    ''' </summary>
    Friend Sub FillLinkGrid(ByRef LocalGrid As AFTGrid, MakeGridReadOnly As Boolean)
        Dim RowIndex As Integer
        Dim LinkIndex As Integer
        Dim SortList As New SortedList(Of Integer, String)
        LocalGrid.Cols = grdHeatExchangerLinkEnum.grdLinkColArrowJctTag + 1
        SetupGridLinks(LocalGrid)
        RowIndex = 0
        With LocalGrid
            .Rows = NumberofLinks + 1
            .InitCellDataStructForGrid()
            SetLinkGridAlignment(LocalGrid)
            For LinkIndex = 1 To NumberofLinks
                RowIndex = RowIndex + 1
                .RowData(RowIndex) = Me.HeatExchangerLinkObj(LinkIndex).LinkID
                .TextMatrix(RowIndex, grdHeatExchangerLinkEnum.grdLinkColFixed) = RowIndex
                .TextMatrix(RowIndex, grdHeatExchangerLinkEnum.grdLinkColFathomJctTag) = mvarHeatExchangerLinkObj(LinkIndex).FathomJctName
                .TextMatrix(RowIndex, grdHeatExchangerLinkEnum.grdLinkColArrowJctTag) = mvarHeatExchangerLinkObj(LinkIndex).ArrowJctName
                SetLinkGridColors(LocalGrid, RowIndex)
            Next LinkIndex
        End With
        SizeLinkGrid(LocalGrid)
        If MakeGridReadOnly Then LocalGrid.Editable = Global.C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
        With LocalGrid
            ' Clears the selection and scrolls to the first data row and column.
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With
    End Sub
    ''' <summary>
    ''' Resets the grid to the header row alone and writes the two column titles.
    ''' </summary>
    Private Sub SetupGridLinks(ByRef LocalGrid As AFTGrid)
        Dim RowIndex As Integer
        LocalGrid.InitAFTGrid(FORMWorkspace.Name, False)
        With LocalGrid
            .Clear()
            .Rows = 1
            .Cols = grdHeatExchangerLinkEnum.grdLinkColArrowJctTag + 1
            RowIndex = 0
            .TextMatrix(RowIndex, grdHeatExchangerLinkEnum.grdLinkColFathomJctTag) = "Fathom Heat Exchanger"
            .TextMatrix(RowIndex, grdHeatExchangerLinkEnum.grdLinkColArrowJctTag) = "Arrow Heat Exchanger"
            .AutoSizeRow(0)
        End With
    End Sub
    ''' <summary>
    ''' Rows whose RowData is negative get the control background in the two name columns; all other
    ''' rows get the normal window background.
    ''' </summary>
    Private Sub SetLinkGridColors(ByRef LocalGrid As AFTGrid, ByRef Row As Integer)
        Dim TempColor As Color
        TempColor = ColorTranslator.FromOle(RGB(1, 1, 1))
        With LocalGrid
            If .RowData(Row) < 0 Then
                SetGridCellColor(LocalGrid, SystemColors.Control, Row, grdHeatExchangerLinkEnum.grdLinkColFathomJctTag, Row, grdHeatExchangerLinkEnum.grdLinkColArrowJctTag)
            Else
                SetGridCellColor(LocalGrid, SystemColors.Window, Row, grdHeatExchangerLinkEnum.grdLinkColFathomJctTag, Row, grdHeatExchangerLinkEnum.grdLinkColArrowJctTag)
            End If
        End With

    End Sub
    ''' <summary>
    ''' Fits both name columns to their content.
    ''' </summary>
    Friend Sub SizeLinkGrid(ByRef LocalGrid As AFTGrid)
        LocalGrid.AutoSizeCol(grdHeatExchangerLinkEnum.grdLinkColFathomJctTag, 20)
        LocalGrid.AutoSizeCol(grdHeatExchangerLinkEnum.grdLinkColArrowJctTag, 20)
    End Sub
    ''' <summary>
    ''' Each Exit Function returns the default False, so any failed check means "not equivalent".
    ''' Links are compared slot by slot, so the same links in another order count as different.
    ''' </summary>
    Friend Function IsEquivalentTo(OtherHeatExchangerLinkManager As HeatExchangerLinkManager_Cls) As Boolean
        'If there are not the same number of components, then not equivalent
        If Not (RunCrossAppHXLinking = OtherHeatExchangerLinkManager.RunCrossAppHXLinking) Then Exit Function
        If Not (NumberofLinks = OtherHeatExchangerLinkManager.NumberofLinks) Then Exit Function

        For i As Integer = 1 To NumberofLinks
            'If heat exchangers are different, then not equivalent
            If Not mvarHeatExchangerLinkObj(i).IsEquivalentTo(OtherHeatExchangerLinkManager.mvarHeatExchangerLinkObj(i)) Then Exit Function
        Next i
        If Not (RelativeHeatRateTolerance = OtherHeatExchangerLinkManager.RelativeHeatRateTolerance) Then Exit Function

        'All checks passed.  The heat exchanger analysis managers are equivalent
        IsEquivalentTo = True
    End Function
    ''' <summary>
    ''' Reports only differences in the on/off flag and the link count, one line each from
    ''' GetDifferenceStringForInput, with the other manager's value passed first. A non-empty result
    ''' gets a leading newline, and passing Nothing gives an empty builder.
    ''' </summary>
    Friend Function GetMyDifferencesListRelativeTo(OtherHeatExchangerLinkManager As HeatExchangerLinkManager_Cls) As System.Text.StringBuilder

        Dim mySB As New System.Text.StringBuilder

        If OtherHeatExchangerLinkManager Is Nothing Then
            'do nothing
        Else
            With OtherHeatExchangerLinkManager
                If Not (RunCrossAppHXLinking = .RunCrossAppHXLinking) Then mySB.AppendLine(AnalysisSetup.DataSection.GetDifferenceStringForInput("Heat Exchanger Linking On", CStr(.RunCrossAppHXLinking), CStr(RunCrossAppHXLinking)))
                If Not (NumberofLinks = .NumberofLinks) Then mySB.AppendLine(AnalysisSetup.DataSection.GetDifferenceStringForInput("Number of Heat Exchanger Links", CStr(.NumberofLinks), CStr(NumberofLinks)))
            End With
        End If

        'Prepend a newline to the output if there is anything in it.

        If mySB.Length > 0 Then mySB.Insert(0, vbNewLine)

        GetMyDifferencesListRelativeTo = mySB

    End Function
    ''' <summary>
    ''' Checks run in order. Linking off gives OptionalDefault, and linking on together with a
    ''' parametric study gives Undefined. After that, any link failing isLinkValid, or a tolerance
    ''' failing ValueOK when GetAppNumber is 1, gives Undefined. Everything else is
    ''' OptionalUserDefined, including linking switched on with zero links.
    ''' </summary>
    Friend Function Status(ParametricStudyIsSetToRun As Boolean) As AnalysisSetup.Status

        Dim AppNumber As Integer


        'Undefined HX Linking Status occurs if defined but invalid

        If Not RunCrossAppHXLinking Then
            Status = AnalysisSetup.Status.OptionalDefault
            Exit Function
        ElseIf RunCrossAppHXLinking AndAlso ParametricStudyIsSetToRun Then
            Status = AnalysisSetup.Status.Undefined
            Exit Function
        Else
            If RunCrossAppHXLinking Then
                For i As Integer = 1 To NumberofLinks
                    If Not Me.HeatExchangerLinkObj(i).isLinkValid Then
                        Status = AnalysisSetup.Status.Undefined
                        Exit Function
                    End If
                Next i

                AppNumber = GetAppNumber()

                If AppNumber = 1 AndAlso Not ValueOK(CStr(RelativeHeatRateTolerance), CStr(0), False, CStr(Single.MaxValue), True, CommonNumbers.ValidationDataType.Float) Then
                    Status = AnalysisSetup.Status.Undefined
                    Exit Function
                End If

            End If

            Status = AnalysisSetup.Status.OptionalUserDefined

        End If

    End Function
End Class
