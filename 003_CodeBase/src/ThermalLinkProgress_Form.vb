' Shows a progress window for a thermal link solver run and lets the user pause, continue, cancel,
' or jump to the output form. The button handlers set the Cancelled and Paused flags, then pass
' pause, unpause and cancel requests to two API objects, one made from AFTAPIService and one from
' AFTAPIClient. A timer started through StartTimer asks HeatExchangerLinkManager to refresh the
' elapsed time on each tick. It only does this while the form is visible and neither cancelled nor
' paused. Load resets every flag and moves the status from ready to running.
Imports AFTAPI
Imports AFTAPI.AFTAPIService
Imports CodeBase.ArrowAPI

Partial Class ThermalLinkProgress_Form
    Inherits System.Windows.Forms.Form

    Private mvarCancelled As Boolean
    Private mvarPaused As Boolean
    Private mvarMinimized As Boolean

    ''' <summary>
    ''' Run lifecycle states. Only ready and running are assigned in this form.
    ''' </summary>
    Friend Enum solutionformEnum
        solutionformReady
        solutionformRunning
        solutionformPaused
        solutionformDone
    End Enum
    Private mvarSolutionFormStatus As solutionformEnum

    Friend Property SolutionFormStatus() As solutionformEnum
        Get
            SolutionFormStatus = mvarSolutionFormStatus
        End Get
        Set(ByVal Value As solutionformEnum)
            mvarSolutionFormStatus = Value
        End Set
    End Property

    
    Friend Property Cancelled() As Boolean
        Get
            Cancelled = mvarCancelled
        End Get
        Set(ByVal Value As Boolean)
            mvarCancelled = Value
        End Set
    End Property

    
    Friend Property Paused() As Boolean
        Get
            Paused = mvarPaused
        End Get
        Set(ByVal Value As Boolean)
            mvarPaused = Value
        End Set
    End Property
    Friend Property Minimized() As Boolean
        Get
            Minimized = mvarMinimized
        End Get
        Set(ByVal Value As Boolean)
            mvarMinimized = Value
        End Set
    End Property

    ''' <summary>
    ''' Toggles on the Paused flag. Resuming also requires SolverError to be NO_ERRORS, so after a
    ''' solver error a paused run stays paused and the click does nothing.
    ''' </summary>
    Private Sub BTN_Pause_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_Pause.Click
        If Not (Paused) Then
            BTN_Pause.Text = "C&ontinue"
            BTN_Pause.Image = My.Resources.Media_Controls_Play
            BTN_ViewOutput.Enabled = False
            Me.Text = "Thermal Link Run Progress - Paused"
            Cancelled = False
            Paused = True

            ' Exceptions from either API call are discarded so the paused UI state stands. If the
            ' first call throws, the second one is not made.
            Try
                Dim RENVEVIAApis As New AFTAPI.AFTAPIService()
                Dim ArrowAPIs As New AFTAPIClient()

                RENVEVIAApis.AFTAPIPauseRun()
                ArrowAPIs.AFTAPIPauseRun()
            Catch ex As Exception
            End Try
        ElseIf Paused And (SolveMod.SolverError = SolveMod.SolverErrorEnum.NO_ERRORS) Then
            BTN_ViewOutput.Enabled = False
            BTN_Pause.Text = "&Pause"
            BTN_Pause.Image = My.Resources.Media_Controls_Pause
            Me.Text = "Thermal Link Run"
            Cancelled = False
            Paused = False

            ' Exceptions are swallowed here as well, so the form shows running even when the API
            ' calls fail.
            Try
                Dim RENVEVIAApis As New AFTAPI.AFTAPIService()
                Dim ArrowAPIs As New AFTAPIClient()

                RENVEVIAApis.AFTAPIUnpauseRun()
                ArrowAPIs.AFTAPIUnpauseRun()

            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Confirmation is asked only when the solver has no errors. After an error, Cancel proceeds at
    ''' once.
    ''' </summary>
    Private Sub BTN_Cancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Dim ResponseResult As DialogResult
        If SolveMod.SolverError = SolveMod.SolverErrorEnum.NO_ERRORS Then
            ResponseResult = Common.ShowMessage("Are you sure you want to cancel?",
                                            MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Warning,
                                            Me,
                                            , MessageBoxDefaultButton.Button2)
            If ResponseResult = Windows.Forms.DialogResult.No Then
                ' Resetting DialogResult to None keeps the form open when the user answers No.
                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If
        End If
        PNL_ViewResultsButtons.Enabled = False
        Paused = False
        Cancelled = True
        ' The result is set before the API calls. These calls are not inside a Try, so an
        ' exception from them would leave the form open.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Dim RENVEVIAApis As New AFTAPI.AFTAPIService()
        Dim ArrowAPIs As New AFTAPIClient()
        RENVEVIAApis.AFTAPICancelRun()
        ArrowAPIs.AFTAPICancelRun()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes with OK after making the output form active.
    ''' </summary>
    Private Sub BTN_ViewOutput_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_ViewOutput.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        PNL_ViewResultsButtons.Enabled = False
        Cancelled = False
        Paused = False
        Me.DialogResult = Windows.Forms.DialogResult.OK

        FORMMDI.SetActiveForm(FORMOutput)
        ' Lets the output form process pending messages before its panels are expanded.
        My.Application.DoEvents()
        RENVEVIAPanelXpand.ExpandAllPanels(FORMOutput.pnlTabs, False)

        Me.Close()
    End Sub
    ''' <summary>
    ''' Errors while disposing child controls are ignored so the close is not blocked.
    ''' </summary>
    Private Sub IterateForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            DisposeControls(Me)
        Catch ex As Exception
        End Try
    End Sub


    Private Sub IterateForm_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles Me.Load
        SetFonts(Me)
        ' With no automatic DialogResult, clicking Cancel does not close the form by itself.
        ' BTN_Cancel_Click decides whether to close.
        BTN_Cancel.DialogResult = Windows.Forms.DialogResult.None
        Me.ForeColor = SystemColors.WindowText

        Cancelled = False
        Paused = False
        Minimized = False
        ' Each load starts from ready with no pause, cancel or minimize flag carried over.
        mvarSolutionFormStatus = solutionformEnum.solutionformReady
        ChangeTextBoxEditing(False, TXT_FathomIteration)
        ChangeTextBoxEditing(False, TXT_ArrowIteration)
        ChangeTextBoxEditing(False, TXT_HeatRate_OutOfTolerance)
        ChangeTextBoxEditing(False, TXT_HeatRate_Tolerance)
        ChangeTextBoxEditing(False, TXT_Time)

        TXT_HeatRate_OutOfTolerance.Text = ""

        Me.Show()
        Me.Focus()
        If mvarSolutionFormStatus = solutionformEnum.solutionformReady Then
            mvarSolutionFormStatus = solutionformEnum.solutionformRunning
        Else
            If Minimized Then
                Minimized = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The read-only text boxes hand focus to Cancel so that no caret sits in them.
    ''' </summary>
    Private Sub Textbox_GotFocus(sender As Object, e As EventArgs) Handles TXT_HeatRate_OutOfTolerance.GotFocus, TXT_Time.GotFocus, TXT_FathomIteration.GotFocus, TXT_ArrowIteration.GotFocus, TXT_HeatRate_Tolerance.GotFocus
        BTN_Cancel.Focus()
    End Sub

    ''' <summary>
    ''' DelayTime is in seconds and is accepted only in the range (0, 60]. For example, 2.5 gives an
    ''' Interval of 2500 ms. Values outside the range leave the timer untouched.
    ''' </summary>
    Friend Sub StartTimer(ByRef DelayTime As Single)
        If DelayTime <= 60.0F And DelayTime > 0.0F Then
            TIM_Auto.Interval = 1000.0F * DelayTime
            TIM_Auto.Enabled = True
        End If
    End Sub

    Private Sub TIM_Auto_Tick(eventSender As System.Object, eventArgs As System.EventArgs) Handles TIM_Auto.Tick
        ' A hidden, cancelled or paused form skips the elapsed-time update, but the timer keeps
        ' running.
        If Me.Visible Then
            If Not (Cancelled Or Paused) Then
                ComponentData.SolutionUtilitiesData.HeatExchangerLinkManager.UpdateTimeElapsed(Me)
            End If
        End If
    End Sub

    Private Sub LST_Message_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles LST_Message.SelectedIndexChanged
        ' Clearing every selection keeps the message list display-only.
        LST_Message.SelectedIndex = -1
    End Sub

End Class
