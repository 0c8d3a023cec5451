' Shows a list of text lines in a dialog, either as plain information or with an OK/Cancel or
' Yes/No/Cancel question above the list. Callers fill LST_Info through one of the WithArray
' methods, which then call ShowData, ShowOKCancel or ShowYesNoCancel. The question variants grow
' the question label to fit its text and re-lay the buttons, which depends on the current
' HelpTopic and SizeInfo, before ShowDialog. Each Show method records the form's usage in
' mvarFormUsage, and Activated reads it to decide where focus goes. The Copy and File buttons
' export the list's lines to the clipboard or to a text file.
Option Explicit On

Friend Class InfoForm
    Inherits System.Windows.Forms.Form

#Region "Convenience Methods"
    ''' <summary>
    ''' Nothing in the Show methods makes the Help button visible again, so hiding it here lasts for
    ''' the rest of the form's life.
    ''' </summary>
    Friend Sub HideHelp()

        'Hide the help button
        BTN_Help.Visible = False

    End Sub

    Private Sub PrintFormToBatchLog()

    End Sub

    Friend Sub ShowFormCenterScreen()

        ' Centres the form on the working area, for example a working height of 1000 and a form
        ' height of 400 give Top = 500 - 200 = 300.
        Me.Top = (My.Computer.Screen.WorkingArea.Height / 2) - (Me.Height / 2)
        Me.Left = (My.Computer.Screen.WorkingArea.Width / 2) - (Me.Width / 2)

    End Sub

#End Region

#Region "Show Method"

    Friend Sub ShowData()
        ' Once set, Resume Next stays in force for the rest of this procedure, so a failing layout
        ' step is skipped and the next line still runs.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Info mode is the only mode in which Activated moves focus to BTN_Close.
        mvarFormUsage = formusageEnum.formusageInfo

        GBX_QuestionControls.Visible = False

        GBX_InfoControls.Top = 2

        Dim objOldCursor As Cursor

        GBX_InfoControls.Height = 426
        GBX_QuestionControls.Visible = False
        LST_Info.Height = 368
        LST_Info.Top = 17
        ' Fits the client area to the info group plus a 10 pixel margin, which gives 2 + 426 + 10
        ' = 438 here.
        Me.ClientSize = New Size(Me.ClientSize.Width, GBX_InfoControls.Top + GBX_InfoControls.Height + 10)

        objOldCursor = Cursor.Current
        Cursor.Current = Cursors.Default
        Cursor.Current = objOldCursor

    End Sub

    ''' <summary>
    ''' Set by ShowData, ShowOKCancel and ShowYesNoCancel and read by InfoForm_Activated.
    ''' </summary>
    Private mvarFormUsage As formusageEnum
    ''' <summary>
    ''' Zero hides the Help button and centres Copy and File as a pair; BTN_Help_Click passes this
    ''' value to GetHelp.
    ''' </summary>
    Friend HelpTopic As Long
    Private Enum formusageEnum
        formusageInfo = 1
        formusageInfoQuestion = 2
    End Enum

    Friend Sub ShowOKCancel()
        Dim HeightDelta As Single
        Dim TitleStartCell As Single
        Dim QuestionBoxHeight As Single
        Dim LabelHeight As Single

        If EXE_Mode Then
            On Error Resume Next
        End If

        mvarFormUsage = formusageEnum.formusageInfoQuestion

        BTN_Yes.Visible = False
        BTN_Yes.Enabled = False
        BTN_No.Visible = False
        BTN_No.Enabled = False

        BTN_OK.Visible = True
        BTN_OK.Enabled = True

        ' The needed height is the label's line count times the height of one "A" in the form
        ' font.
        QuestionBoxHeight = GetQuestionBoxHeight()

        ' One extra line height is added as padding, so a 3-line question at 15 pixels per line
        ' gives a label height of 45 + 15 = 60.
        LabelHeight = QuestionBoxHeight + CreateGraphics().MeasureString("A", Font).Height

        ' The label only ever grows: with a label height of 30 and 45 needed, HeightDelta is 60 -
        ' 30 = 30, and every control below the label and the form itself move down or grow by 30.
        If QuestionBoxHeight <= LBL_Question.Height Then
            ' the question text fits, so do nothing
        Else
            ' resize the label
            HeightDelta = LabelHeight - LBL_Question.Height

            LBL_Question.Height = LabelHeight
            BTN_OK.Top = BTN_OK.Top + HeightDelta
            BTN_Cancel.Top = BTN_Cancel.Top + HeightDelta
            BTN_Yes.Top = BTN_Yes.Top + HeightDelta
            BTN_No.Top = BTN_No.Top + HeightDelta
            GBX_QuestionControls.Height = GBX_QuestionControls.Height + HeightDelta
            GBX_InfoControls.Top = GBX_InfoControls.Top + HeightDelta
            Me.Height = Me.Height + HeightDelta
        End If

        BTN_Close.Visible = False

        TitleStartCell = Me.Width / 2
        ' With no help topic, Copy and File are centred as a pair, keeping their gap; for example,
        ' Copy at 10 with width 80 and File at 100 give a gap of 10, and on a 400-wide form Copy
        ' moves to 115 and File to 205.
        If HelpTopic = 0 Then
            HeightDelta = BTN_File.Left - (BTN_Copy.Left + BTN_Copy.Width)
            BTN_Copy.Left = TitleStartCell - (HeightDelta / 2) - BTN_Copy.Width
            BTN_File.Left = TitleStartCell + (HeightDelta / 2)
            BTN_Help.Visible = False
        Else
            ' With a help topic, File is centred and Copy and Help shift by the same amount to
            ' keep their spacing; File at 250 with width 80 on a 400-wide form gives a shift of
            ' 250 - 160 = 90.
            HeightDelta = BTN_File.Left - (TitleStartCell - BTN_File.Width / 2)
            BTN_File.Left = BTN_File.Left - HeightDelta
            BTN_Copy.Left = BTN_Copy.Left - HeightDelta
            BTN_Help.Left = BTN_Help.Left - HeightDelta
        End If
        ' This is how far the bottom of Copy lies below the bottom of the list, for example (400 +
        ' 25) - (17 + 368) = 40. The buttons then move up to the header row, and the list and
        ' header move down by that distance to make room.
        HeightDelta = BTN_Copy.Top + BTN_Copy.Height - (LST_Info.Top + LST_Info.Height)
        BTN_Copy.Top = LBL_Header.Top
        BTN_File.Top = BTN_Copy.Top
        ' Only a positive topic moves Help; a negative one shifts it sideways above but leaves its
        ' Top unchanged.
        If HelpTopic > 0 Then
            BTN_Help.Top = BTN_Copy.Top
        End If

        LST_Info.Top = LST_Info.Top + HeightDelta
        LBL_Header.Top = LBL_Header.Top + HeightDelta

        ' OK and Cancel are centred as a pair in the same way as Copy and File, keeping the gap
        ' between them.
        HeightDelta = BTN_Cancel.Left - (BTN_OK.Left + BTN_OK.Width)
        BTN_OK.Left = TitleStartCell - (HeightDelta / 2) - BTN_OK.Width
        BTN_Cancel.Left = TitleStartCell + (HeightDelta / 2)

        Dim HeightIncrements As Single
        ' SizeInfo is read here, before ShowDialog. Any value other than 0, 1 or 2 leaves
        ' HeightIncrements at its default of 0, which means no growth.
        Select Case SizeInfo
            Case 0 'Small
                HeightIncrements = 0
            Case 1 'Medium
                HeightIncrements = 1000
            Case 2 'Large
                HeightIncrements = 2000
        End Select

        ' The same increment is added to the group, the list, the lower buttons and the form, so
        ' their relative positions stay the same.
        Me.GBX_InfoControls.Height = GBX_InfoControls.Height + HeightIncrements
        Me.LST_Info.Height = LST_Info.Height + HeightIncrements

        BTN_Copy.Top = BTN_Copy.Top + HeightIncrements
        BTN_File.Top = BTN_File.Top + HeightIncrements
        BTN_Help.Top = BTN_Help.Top + HeightIncrements
        BTN_Close.Top = BTN_Close.Top + HeightIncrements
        Me.Height = Me.Height + HeightIncrements

        Dim objCursor As Cursor
        ' The caller's cursor is saved and then restored after the modal dialog closes.
        objCursor = Cursor.Current
        Cursor.Current = Cursors.Default
        ' ShowDialog returns once the user answers. The answer is the DialogResult that the Yes,
        ' No and OK handlers set before closing.
        ShowDialog()
        Cursor.Current = objCursor
    End Sub

    Friend Sub ShowYesNoCancel()
        Dim HeightDelta As Single
        Dim TitleStartCell As Single
        Dim QuestionBoxHeight As Single
        Dim LabelHeight As Single

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The Yes/No buttons replace OK, but the label sizing and the Copy/File/Help layout below
        ' are the same steps as in ShowOKCancel.
        mvarFormUsage = formusageEnum.formusageInfoQuestion

        BTN_Yes.Visible = True
        BTN_Yes.Enabled = True
        BTN_No.Visible = True
        BTN_No.Enabled = True

        BTN_OK.Visible = False
        BTN_OK.Enabled = False

        QuestionBoxHeight = GetQuestionBoxHeight()

        LabelHeight = QuestionBoxHeight + CreateGraphics().MeasureString("A", Font).Height

        If QuestionBoxHeight <= LBL_Question.Height Then
            ' the question text fits, so do nothing
        Else
            ' resize the label

            HeightDelta = LabelHeight - LBL_Question.Height

            LBL_Question.Height = LabelHeight

            BTN_OK.Top = BTN_OK.Top + HeightDelta
            BTN_Cancel.Top = BTN_Cancel.Top + HeightDelta
            BTN_Yes.Top = BTN_Yes.Top + HeightDelta
            BTN_No.Top = BTN_No.Top + HeightDelta
            GBX_QuestionControls.Height = GBX_QuestionControls.Height + HeightDelta
            GBX_InfoControls.Top = GBX_InfoControls.Top + HeightDelta
            Me.Height = Me.Height + HeightDelta
        End If

        BTN_Close.Visible = False

        TitleStartCell = Me.Width / 2
        If HelpTopic = 0 Then
            HeightDelta = BTN_File.Left - (BTN_Copy.Left + BTN_Copy.Width)
            BTN_Copy.Left = TitleStartCell - (HeightDelta / 2) - BTN_Copy.Width
            BTN_File.Left = TitleStartCell + (HeightDelta / 2)
            BTN_Help.Visible = False
        Else
            HeightDelta = BTN_File.Left - (TitleStartCell - BTN_File.Width / 2)
            BTN_File.Left = BTN_File.Left - HeightDelta
            BTN_Copy.Left = BTN_Copy.Left - HeightDelta
            BTN_Help.Left = BTN_Help.Left - HeightDelta
        End If
        HeightDelta = BTN_Copy.Top + BTN_Copy.Height - (LST_Info.Top + LST_Info.Height)
        BTN_Copy.Top = LBL_Header.Top
        BTN_File.Top = BTN_Copy.Top
        If HelpTopic > 0 Then
            BTN_Help.Top = BTN_Copy.Top
        End If

        LST_Info.Top = LST_Info.Top + HeightDelta
        LBL_Header.Top = LBL_Header.Top + HeightDelta

        ' The gap between No and Cancel is kept. No is centred, Cancel sits one gap to its right,
        ' and Yes is placed one gap plus BTN_OK's width to the left of No's left edge.
        HeightDelta = BTN_Cancel.Left - (BTN_No.Left + BTN_No.Width)
        BTN_Yes.Left = TitleStartCell - (BTN_No.Width / 2) - HeightDelta - BTN_OK.Width
        BTN_No.Left = TitleStartCell - (BTN_No.Width / 2)
        BTN_Cancel.Left = TitleStartCell + (BTN_No.Width / 2) + HeightDelta

        ' This mode applies no SizeInfo growth and does no cursor handling before ShowDialog,
        ' which returns once the user answers.
        ShowDialog()
    End Sub

    '******************************************************************************
    '   Name:           GetQuestionBoxHeight
    ' Inputs:
    ' Outputs:          Returns the height
    ' Abstract:         This routine finds the height of the question box
    '******************************************************************************
    Private Function GetQuestionBoxHeight() As Single
        ' Get the height
        GetQuestionBoxHeight = (NumLinesInLabel(Me, LBL_Question) * CreateGraphics().MeasureString("A", Font).Height)
    End Function

    ''' <summary>ShowDataWithArray for the lines of DataString from 1 to NumLines (element 0 unused, as the 003 dialogs fill it).</summary>
    Friend Sub ShowDataWithArray(ByVal Unused1 As Integer, ByVal Unused2 As Integer, ByVal DataString() As String, ByVal NumLines As Integer, ByVal ClearList As Boolean, ByVal ShowFormNow As Boolean)
        ' Element 0 of DataString is skipped, so the caller's array must hold indices 1 to
        ' NumLines; NumLines = 3 copies elements 1, 2 and 3 into Lines(0..2).
        Dim Lines(NumLines - 1) As String
        ' Array.Copy throws if DataString has fewer than NumLines + 1 elements. NumLines = 0 gives
        ' an empty Lines array and copies nothing.
        Array.Copy(DataString, 1, Lines, 0, NumLines)
        ShowDataWithArray(Lines, NumLines, ClearList, ShowFormNow)
    End Sub

    '******************************************************************************
    '   Name:           ShowDataWithArray
    ' Inputs:
    ' Outputs:
    ' Abstract:         This procedure displays a list of information
    '******************************************************************************
    Friend Sub ShowDataWithArray(ByVal DataString() As String,
                                 ByVal NumLines As Integer,
                                 Optional ByVal ClearList As Boolean = True,
                                 Optional ByVal ShowFormNow As Boolean = True)
        Dim IdxCtr As Integer
        Dim objListBox As ListBox


        objListBox = LST_Info

        ' When ClearList is False the new lines are appended after whatever the list already
        ' holds.
        If ClearList Then
            objListBox.Items.Clear()
        End If
        ' Only indices 0 to NumLines - 1 are read, so extra elements are ignored, and NumLines = 0
        ' adds nothing.
        For IdxCtr = 0 To NumLines - 1
            objListBox.Items.Add((DataString(IdxCtr)))
        Next IdxCtr
        objListBox = Nothing

        ' Display
        If ShowFormNow Then
            ' With ShowFormNow False, the list is only filled, so several calls can build it up
            ' before one final call shows it.
            Call ShowData()
        End If

    End Sub


    '******************************************************************************
    '   Name:           ShowOKCancelWithArray
    ' Inputs:
    ' Outputs:
    ' Abstract:         This procedure displays a list of information
    '******************************************************************************
    Friend Sub ShowOKCancelWithArray(ByVal DataString() As String,
                                     ByVal NumLines As Integer,
                                     Optional ByVal ClearList As Boolean = True)
        Dim IdxCtr As Integer
        Dim objListBox As ListBox

        ' Unlike ShowDataWithArray, this always goes on to show the dialog, which blocks until the
        ' user answers.
        objListBox = LST_Info
        If ClearList Then
            objListBox.Items.Clear()
        End If
        For IdxCtr = 0 To NumLines - 1
            objListBox.Items.Add((DataString(IdxCtr)))
        Next IdxCtr
        objListBox = Nothing

        Call ShowOKCancel()

    End Sub

    '******************************************************************************
    '   Name:           ShowYesNoCancelWithArray
    ' Inputs:
    ' Outputs:
    ' Abstract:         This procedure displays a list of information and gives the
    '                   user a yes/no option to the selection
    '******************************************************************************
    Friend Sub ShowYesNoCancelWithArray(ByVal DataString() As String,
                                        ByVal NumLines As Integer,
                                        Optional ByVal ClearList As Boolean = True)
        Dim IdxCtr As Integer
        Dim objListBox As ListBox

        ' Fills the list the same way as ShowOKCancelWithArray, then shows the Yes/No/Cancel
        ' version of the dialog.
        objListBox = LST_Info
        If ClearList Then
            objListBox.Items.Clear()
        End If
        For IdxCtr = 0 To NumLines - 1
            objListBox.Items.Add((DataString(IdxCtr)))
        Next IdxCtr
        objListBox = Nothing

        Call ShowYesNoCancel()

    End Sub
#End Region

#Region "Property - SizeInfo"

    'local variable(s) to hold property value(s)
    Private mvarSizeInfo As Integer
    ''
    ' Specifies information window size (Small, Medium, Large).
    '
    ' @type Integer
    ' @alias SizeInfo
    ' @remarks
    ' The information window can be large, so one may need to size
    ' it appropriately for the type of user. Intermediate users may need to use a
    ' medium or large sized window. New developers may want to use a small sized
    ' window while they learn about the product group.
    ' @remarks
    ' Valid values are:<br>
    '*   Small  (0)
    '*   Medium (1)
    '*   Large  (2)
    ' @endif

    Friend Property SizeInfo() As Integer
        Get
            SizeInfo = mvarSizeInfo
        End Get
        Set(ByVal Value As Integer)
            ' No range check is made; a value outside 0 to 2 simply gives no extra height in
            ' ShowOKCancel.
            mvarSizeInfo = Value
        End Set
    End Property

#End Region 'SizeInfo

#Region "Activate Event Handler"

    Private Sub InfoForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Focus moves only in info mode and only to an active Close button; the question modes
        ' keep the default focus.
        If mvarFormUsage = formusageEnum.formusageInfo Then
            ' pop focus to the close button
            With BTN_Close
                If .Visible And .Enabled Then
                    .Focus()
                End If
            End With
        End If

    End Sub

#End Region 'OnActivate
#Region "Load Event Handler"

    Private Sub InfoForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Call SetFonts(Me)

        Me.Icon = My.Resources.TorneviaIcon_ICO

        ' LB_SETHORIZONTALEXTENT sets the scrollable width of the list box to 1800 pixels, so long
        ' lines can be scrolled sideways instead of being cut off.
        Call SendMessage(LST_Info.Handle, LB_SETHORIZONTALEXTENT, CType(1800L, IntPtr), CType(0L, IntPtr))

        ' Load overwrites any SizeInfo that was assigned before it runs. HelpTopic keeps the topic
        ' that the caller set before showing the form.
        mvarSizeInfo = 0
    End Sub

#End Region 'OnLoad

#Region "Events to hook up to"

#Region "Click Event Handler"
    Private Sub LST_Info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_Info.Click

    End Sub

    Private Sub BTN_Yes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Yes.Click

        DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()

    End Sub

    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_OK.Click

        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()


    End Sub

    Private Sub BTN_No_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_No.Click

        ' For a modal form, the value set here is what ShowDialog returns.
        DialogResult = DialogResult.No
        Me.Close()

    End Sub

    Private Sub BTN_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Help.Click
        Call GetHelp((Me), (HelpTopic))
    End Sub

    Private Sub BTN_File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_File.Click


        ' An open or write failure closes the file and is reported, regardless of EXE_Mode.
        On Error GoTo Trap_File


        Dim ButtonNumber As MsgBoxResult
        Dim Filename As String
        Dim FileNum As Integer
        Dim j As Integer
        Dim objListBox As ListBox
        Dim SaveFileDialog1 As New SaveFileDialog()
        Dim strMessage As String

        SaveFileDialog1.Title = "Save Information As"
        ' FilterIndex 1 below selects the first entry, the text filter.
        SaveFileDialog1.Filter = "Text (*.txt)|*.txt|Data (*.dat)|*.dat"

        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = ".txt"
        SaveFileDialog1.FileName = "*.txt"
        Dim sResult As Windows.Forms.DialogResult

        sResult = SaveFileDialog1.ShowDialog()

        Select Case sResult

            Case Windows.Forms.DialogResult.OK
                Cursor.Current = Cursors.WaitCursor
                ' FreeFile returns a file number not yet in use, which FileOpen, PrintLine and
                ' FileClose all share.
                FileNum = FreeFile()
                Filename = SaveFileDialog1.FileName
                ' Output mode creates the file, or overwrites it if it already exists.
                FileOpen(FileNum, Filename, OpenMode.Output)

                objListBox = LST_Info

                ' The file starts with the form caption and a colon, then a blank line, then one
                ' line per list item.
                PrintLine(FileNum, Me.Text & ":")
                PrintLine(FileNum)

                For j = 0 To objListBox.Items.Count - 1
                    PrintLine(FileNum, objListBox.Items(j))
                Next j

                objListBox = Nothing
                FileClose(FileNum)

                Cursor.Current = Cursors.Default

            Case Windows.Forms.DialogResult.Cancel
                Exit Sub
            ' Any dialog result other than OK or Cancel is reported as a save error, without
            ' opening a file.
            Case Else
                strMessage = "An error occurred while saving the log."

                ButtonNumber = MsgBox(strMessage, MsgBoxStyle.Critical, AFTAppName)

        End Select

        Exit Sub

Trap_File:

        ' The error path closes the file number before reporting, so an open file is not left
        ' behind.
        FileClose(FileNum)
        Cursor.Current = Cursors.Default
        ButtonNumber = MsgBox("An error occurred while saving the log:" & vbCrLf & vbCrLf & Space(6) & Err.Description, MsgBoxStyle.Critical, AFTAppName)
    End Sub

    Private Sub BTN_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Copy.Click


        Dim buttonNumber As MsgBoxResult

        Dim strCopyString As String
        Dim j As Integer
        Dim objListBox As ListBox


        On Error GoTo Trap_Copy

        Cursor.Current = Cursors.WaitCursor

        objListBox = LST_Info

        ' An empty list, or one whose first item is empty, leaves the clipboard unchanged. This
        ' also makes sure SetText gets a non-empty string, which it requires.
        If objListBox.Items.Count < 1 Then
            Exit Sub
        End If

        If objListBox.Items(0).Length < 1 Then
            Exit Sub
        End If
        strCopyString = objListBox.Items(0)
        For j = 1 To objListBox.Items.Count - 1
            ' Items are joined with CRLF and no trailing break, so "a" and "b" become "a" CRLF
            ' "b".
            strCopyString = strCopyString + vbCrLf + objListBox.Items(j)
        Next

        objListBox = Nothing

        Clipboard.Clear()

        Clipboard.SetText(strCopyString)

        Cursor.Current = Cursors.Default

        Exit Sub

Trap_Copy:

        Cursor.Current = Cursors.Default
        buttonNumber = MsgBox("The following error occurred transferring information data to the clipboard:" & vbCrLf & vbCrLf & Space(6) & Err.Description, MsgBoxStyle.Information, AFTAppName)
    End Sub

    Private Sub BTN_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Close.Click
        Me.Close()
    End Sub

    Private Sub BTN_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
        ' Closing a modal form without setting DialogResult makes ShowDialog return Cancel.
        Me.Close()
    End Sub

#End Region

#End Region

End Class
