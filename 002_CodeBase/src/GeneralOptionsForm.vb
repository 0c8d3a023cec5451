''' <summary>
''' Presents a dialog of up to four radio-button choices with an optional explanation label, an
''' optional remember checkbox and OK, Cancel and Help buttons, and reports the outcome through
''' public fields. A caller sets NumOptions and the Show properties, then calls ArrangeForm, which
''' sizes and positions the controls from those flags and the option texts; ShowFormCenterScreen and
''' SetTimer can follow. The OK handler stores the selection in OptChosen and the checkbox state in
''' RememberChecked, while Cancel sets CancelProp. When SetTimer is used, thirty seconds without
''' option, checkbox or button activity runs the OK path automatically.
''' </summary>
Friend Class GeneralOptionsForm
    Inherits System.Windows.Forms.Form
	'This Class is primary used in doing response window which contains
	'GroupBox, OptionButton, CheckBox and 3 CommandButtons.

	Dim mvarShowHelp As Boolean
	Dim mvarShowCancel As Boolean
	Dim mvarShowRemember As Boolean
	Const MaxOptions As Integer = 5

	Dim mvarShowExplanationLabel As Boolean
	Dim mvarShowSeparator As Boolean

    ''' <summary>
    ''' Gives index access to the four designer radio buttons; it is filled in Load, or in
    ''' ArrangeForm if that runs first.
    ''' </summary>
    Friend OPT_GeneralOptions_Option() As System.Windows.Forms.RadioButton

    'HelpID
    Friend Enum HelpIDs_enum As Int64
        transientstabpreferences
    End Enum
    Friend WriteOnly Property HelpID() As Int64
        Set(ByVal value As Int64)
        End Set
    End Property

    Friend Sub ArrangeForm(Optional ByVal MakeFormOnTop As Boolean = False)
        ' When EXE_Mode is true, an error in any layout step is skipped and the remaining steps
        ' still run.
        If EXE_Mode Then On Error Resume Next

        Dim YTop As Single, XLeft As Single, I As Integer, w As Single, CommandY As Single, OKWidth As Single, YSpacing As Single
        ' Callers arrange the form before showing it, so before Load has filled the option array.
        If OPT_GeneralOptions_Option Is Nothing Then
            OPT_GeneralOptions_Option = {OPT_GeneralOptions_Option0, OPT_GeneralOptions_Option1, OPT_GeneralOptions_Option2, OPT_GeneralOptions_Option3}
        End If
        YSpacing = 15
        XLeft = 2
        CommandY = 8

        ' Width starts at a 270 minimum, grows to the widest option text as measured through the
        ' test label, then gets 315 added; texts measuring 200 and 350 give 350 + 315 = 665.
        w = 270
        For I = 0 To NumOptions - 1
            LBL_TestWidth.Text = OPT_GeneralOptions_Option(I).Text
            w = Maximum(w, LBL_TestWidth.Width)
        Next
        w = w + 315
        OKWidth = BTN_OK.Width
        If mvarShowCancel Then
            OKWidth = OKWidth + BTN_Cancel.Width + CommandY
        End If
        If mvarShowHelp Then
            OKWidth = OKWidth + BTN_Help.Width + CommandY
        End If
        w = Maximum(w, OKWidth)

        ' When the checkbox shows, its width replaces the button-row total, so the form is also at
        ' least as wide as the checkbox.
        If mvarShowRemember Then
            OKWidth = Me.CHK_RememberSelection.Width
        End If
        w = Maximum(w, OKWidth)

        For I = 0 To NumOptions - 1
            OPT_GeneralOptions_Option(I).Width = w
        Next

        LBL_GeneralOptions.Width = w

        ' The second option's left offset is added once for each side, giving equal margins around
        ' the content width.
        w = w + OPT_GeneralOptions_Option(1).Left
        w = w + OPT_GeneralOptions_Option(1).Left

        Me.Width = w

        ' Buttons are centred on the form's midpoint with CommandY gaps, using OK's width for
        ' every slot; for w = 400 and OK width 75 with all three shown, OK sits at 200 - 112.5 - 8
        ' = 79.5, Cancel at 162.5 and Help at 245.5.
        If mvarShowCancel And mvarShowHelp Then
            BTN_OK.Left = w / 2 - 1.5 * BTN_OK.Width - CommandY
            BTN_Cancel.Left = w / 2 - BTN_OK.Width / 2
            BTN_Help.Left = w / 2 + BTN_OK.Width / 2 + CommandY
        ElseIf mvarShowCancel And Not mvarShowHelp Then
            BTN_OK.Left = w / 2 - BTN_OK.Width - CommandY / 2
            BTN_Cancel.Left = w / 2 + CommandY / 2
        ElseIf Not mvarShowCancel And mvarShowHelp Then
            BTN_OK.Left = w / 2 - BTN_OK.Width - CommandY / 2
            BTN_Help.Left = w / 2 + CommandY / 2
        ElseIf Not mvarShowCancel And Not mvarShowHelp Then
            BTN_OK.Left = w / 2 - BTN_OK.Width / 2
        End If
        YTop = YSpacing
        If ShowExplanationLabel Then
            LBL_GeneralOptions.Top = YTop
            YTop = YTop + LBL_GeneralOptions.Height + YSpacing
        End If
        If ShowSeparator Then
            YTop = YTop + YSpacing
        End If
        w = 0

        ' Options are stacked downward from the current YTop, with XLeft (2) serving as the
        ' vertical gap between them.
        For I = 0 To NumOptions - 1
            OPT_GeneralOptions_Option(I).Top = YTop
            YTop = YTop + OPT_GeneralOptions_Option(I).Height + XLeft
            w = Maximum(w, OPT_GeneralOptions_Option(I).Width)
        Next I

        ' Slots from NumOptions to the end of the array are hidden, so with NumOptions = 2 options
        ' 2 and 3 disappear.
        For I = NumOptions To UBound(OPT_GeneralOptions_Option)
            OPT_GeneralOptions_Option(I).Visible = False
        Next I

        ' Drops the gap left after the last option and adds the standard spacing before the
        ' checkbox or buttons.
        YTop = YTop - XLeft + YSpacing

        If mvarShowRemember Then
            CHK_RememberSelection.Top = YTop
            YTop = YTop + YSpacing + CHK_RememberSelection.Height
        End If
        BTN_OK.Top = YTop
        BTN_Cancel.Top = YTop
        BTN_Help.Top = YTop
        YTop = YTop + BTN_OK.Height + YSpacing
        ' Height ends one spacing below the button row, replacing any height set earlier by
        ' ShowHelp.
        Me.Height = YTop


        If MakeFormOnTop Then
            Me.BringToFront()
        End If

    End Sub
    Friend WriteOnly Property ShowHelp() As Boolean
        Set(ByVal value As Boolean)
            mvarShowHelp = value
            BTN_Help.Visible = value
            If value Then
                ' These fixed heights last only until ArrangeForm recomputes Height.
                Me.Height = 305
            Else
                Me.Height = 285
            End If
        End Set
    End Property
    Friend WriteOnly Property ShowCancel() As Boolean
        Set(ByVal value As Boolean)
            mvarShowCancel = value
            BTN_Cancel.Visible = value
        End Set
    End Property
    Friend WriteOnly Property ShowRemember() As Boolean
        Set(ByVal value As Boolean)
            mvarShowRemember = value
            CHK_RememberSelection.Visible = value
        End Set
    End Property
    Friend WriteOnly Property ShowOnlyDontShowAgain() As Boolean
        Set(ByVal value As Boolean)
            ' Shares the flag with ShowRemember, so ArrangeForm lays the checkbox out the same
            ' way, only with new text.
            mvarShowRemember = value
            CHK_RememberSelection.Visible = value
            CHK_RememberSelection.Text = "Don't Show This Again"
            End Set
    End Property

    Friend Sub ShowFormCenterScreen()
        ' Centring uses only the working-area size measured from the screen origin; a 1040-high
        ' area and a 300-high form give Top 370.
        Top = CInt(My.Computer.Screen.WorkingArea.Height / 2 - Me.Height / 2)
        Left = CInt(My.Computer.Screen.WorkingArea.Width / 2 - Me.Width / 2)
    End Sub

    Friend Sub SetTimer()
        ' After 30000 ms the Tick handler runs the OK path, accepting whichever option is checked
        ' at that moment.
        TIM_Timer.Interval = 30000
        TIM_Timer.Enabled = True
    End Sub

    ''' <summary>
    ''' Must be set before ArrangeForm, since every option loop there runs up to it.
    ''' </summary>
    Friend NumOptions As Integer
    Friend CancelProp As Boolean
    Friend Property ShowExplanationLabel() As Boolean
        Get
            ShowExplanationLabel = mvarShowExplanationLabel
        End Get
        Set(ByVal Value As Boolean)
            mvarShowExplanationLabel = Value
            ' Only False changes visibility; setting True afterwards does not show the label
            ' again.
            If Not mvarShowExplanationLabel Then
                LBL_GeneralOptions.Visible = False
            End If
        End Set
    End Property
    Friend Property ShowSeparator() As Boolean
        Get
            ShowSeparator = mvarShowSeparator
        End Get
        Set(ByVal Value As Boolean)
            mvarShowSeparator = Value
        End Set
    End Property

    Friend OptChosen As Integer
    Friend RememberChecked As Boolean

    Private Sub GeneralOptionsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' NumOptions must not exceed four, the number of entries filled here.
        ReDim OPT_GeneralOptions_Option(3)
        OPT_GeneralOptions_Option(0) = OPT_GeneralOptions_Option0
        OPT_GeneralOptions_Option(1) = OPT_GeneralOptions_Option1
        OPT_GeneralOptions_Option(2) = OPT_GeneralOptions_Option2
        OPT_GeneralOptions_Option(3) = OPT_GeneralOptions_Option3

        SetFonts(Me)
        ' OptChosen stays -1 and CancelProp False if the form is closed other than through OK or
        ' Cancel.
        CancelProp = False
        OptChosen = -1
        RememberChecked = False
        ShowExplanationLabel = True
        ShowSeparator = True
    End Sub

    Private Sub OPT_GeneralOptions_Option_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GeneralOptions_Option0.CheckedChanged, OPT_GeneralOptions_Option1.CheckedChanged, OPT_GeneralOptions_Option2.CheckedChanged, OPT_GeneralOptions_Option3.CheckedChanged
        ' Any choice cancels the auto-accept countdown so the timer cannot close the form over the
        ' user's selection.
        TIM_Timer.Enabled = False
    End Sub

    Private Sub BTN_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
        CancelProp = True
        TIM_Timer.Enabled = False 'added 5/25/98
        ' DialogResult Cancel lets a ShowDialog caller tell this apart from OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub CHK_RememberSelection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_RememberSelection.CheckedChanged
        TIM_Timer.Enabled = False
    End Sub

    Private Sub BTN_Help_Click() Handles BTN_Help.Click
        TIM_Timer.Enabled = False
        ' Help only stops the countdown and returns focus to OK when OK can take it.
        With BTN_OK
            If .Visible And .Enabled Then .Focus()
        End With
    End Sub

    Private Sub BTN_OK_Click() Handles BTN_OK.Click
        If EXE_Mode Then On Error Resume Next
        TIM_Timer.Enabled = False
        OptChosen = GetOption(OPT_GeneralOptions_Option)
        ' RememberChecked reflects the checkbox at OK time, whether or not the checkbox is
        ' visible.
        If CHK_RememberSelection.Checked Then
            RememberChecked = True
        Else : RememberChecked = False
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub TIM_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TIM_Timer.Tick
        ' The timeout reuses the OK handler, so an automatic close sets OptChosen, RememberChecked
        ' and DialogResult OK just as a click would.
        BTN_OK_Click()
    End Sub

End Class
