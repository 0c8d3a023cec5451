' A dialog that collects print settings (font, whether sections start on new pages, and which
' print formats are in use) and then prints, exports delimited output or saves, depending on its
' mode. Setting FormatType before the form is shown picks which group boxes appear and the form's
' size. Load copies the shared print globals and MainForm settings into local fields and the
' checked list. OK writes them back, stores the font through Write_INI_PrinterFont and then runs
' the mode's action. Closing with Cancel leaves the shared settings unchanged.
Imports System.Windows.Forms

Friend Class PrintFormatForm

    Private mvarFormatType As Integer
    ''' <summary>
    ''' Mode of the dialog: 0 print, 1 export, 2 save, 3 save as. The setter rebuilds the layout, so
    ''' set it before showing the form. Any other value is stored and changes only the height.
    ''' </summary>
    Friend Property FormatType() As Integer
        Get
            FormatType = mvarFormatType
        End Get
        Set(ByVal Value As Integer)
            mvarFormatType = Value

            Select Case mvarFormatType

                Case 0 'OptionsPrint

                    Me.Text = "Print Content"
                    Me.GBX_Font.Visible = True
                    Me.GBX_FormattingOptions.Visible = True
                    Me.GBX_Format.Visible = False
                    Me.Width = 532

                Case 1 'OptionsExport

                    Me.Text = "Export Output"
                    Me.GBX_Font.Visible = False
                    Me.GBX_FormattingOptions.Visible = False
                    Me.GBX_Format.Visible = True
                    ' The formatting options box is hidden in this mode, so the format box moves
                    ' into its place and keeps the 532 width.
                    Me.GBX_Format.Left = Me.GBX_FormattingOptions.Left
                    Me.Width = 532

                Case 2, 3 'OptionsSave, OptionsSaveAs

                    Me.Text = "Save Output"
                    Me.GBX_Font.Visible = False
                    Me.GBX_FormattingOptions.Visible = False
                    Me.GBX_Format.Visible = False
                    Me.Width = 325

            End Select

            Me.Height = 242

        End Set
    End Property

    'Control Group - Arrays

    Private OPT_Format() As RadioButton

    'Data I/O Variables

    Private FontName As String
    Private FontSize As Integer
    Private FontBold As Boolean
    Private FontItalic As Boolean

    Private Sub PrintFormatForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The array is built here, before BTN_OK can call GetOption on it. Its order matters:
        ' index 0 comma, 1 single space, 2 double space, 3 tab must match the delimiter choice in
        ' BTN_OK_Click.
        OPT_Format = New RadioButton() {OPT_Format_Comma, OPT_Format_SingleSpace, OPT_Format_DoubleSpace, OPT_Format_Tab}

        SetFonts(Me)
        LoadSelections()
        Me.ShowFont()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub LoadSelections()

        FontName = PrintFontName
        FontSize = PrintFontSize
        FontBold = PrintFontBold
        FontItalic = PrintFontItalic

        If MainForm.PrintSectionsOnNewPages Then
            Me.CHK_NewPage.Checked = True
        Else
            Me.CHK_NewPage.Checked = False
        End If

        With Me.LST_General
            .BindStart()
            Dim k As Integer
            For k = 0 To MainForm.PrintFormats.Count - 1
                ' Each item stores its PrintFormats index as its value, and TransferPrintFormats
                ' maps items back through that value rather than by list position.
                .RENVEVIAListAdd(MainForm.PrintFormats(k).Name, k)
            Next k
            .BindEnd()
            .SelectedItems.Clear()
            '
            Dim RENVEVIAListItems As Integer = .Items.Count() - 1
            ' Check states are applied only after binding ends. The loop assumes the list holds
            ' one item per PrintFormats entry.
            For k = 0 To RENVEVIAListItems
                If MainForm.PrintFormats(k).Use Then
                    .RENVEVIAListSetCheckedItem(k, True)
                Else
                    .RENVEVIAListSetCheckedItem(k, False)
                End If
            Next k
        End With

    End Sub

    Private Sub ShowFont()

        ' If the font cannot be created, the error is skipped and the label text is still filled
        ' in.
        On Error Resume Next

        Dim style As FontStyle

        Me.LBL_Font.Text = FontName

        style = FontStyle.Regular

        If FontBold Then style = style Or FontStyle.Bold
        If FontItalic Then style = style Or FontStyle.Italic

        Me.LBL_Font.Font = New Font(FontName, CSng(FontSize), style)
        ' Str puts a leading space before positive numbers and Trim removes it; FontSize 10 gives
        ' "10 pt".
        LBL_FontStyle.Text = Trim(Str(Int(FontSize + 0.5))) & " pt"

        If (FontBold) Then LBL_FontStyle.Text &= ", Bold"
        If (FontItalic) Then LBL_FontStyle.Text &= ", Italic"

    End Sub

    Private Sub TransferPrintFormats()

        PrintFontName = FontName
        PrintFontSize = FontSize
        PrintFontBold = FontBold
        PrintFontItalic = FontItalic

        If CHK_NewPage.Checked Then
            MainForm.PrintSectionsOnNewPages = True
        Else
            MainForm.PrintSectionsOnNewPages = False
        End If

        With LST_General
            For i As Integer = 0 To (.Items.Count - 1)
                ' An item counts as used when it appears in CheckedItems.
                If .CheckedItems.IndexOf(.Items(i)) > -1 Then
                    MainForm.PrintFormats(.RENVEVIAList(i).Value).Use = True
                Else
                    MainForm.PrintFormats(.RENVEVIAList(i).Value).Use = False
                End If
            Next i
        End With

        Write_INI_PrinterFont()

    End Sub

    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click

        ' Settings are written back before the mode branch, so they stay in effect even if the
        ' export file dialog is cancelled.
        TransferPrintFormats()

        Select Case FormatType

            Case 0 'OptionsPrint

            Case 1 'OptionsExport

                With New SaveFileDialog
                    .Title = "Export Output As"
                    .Filter = "Text (*.txt)|*.txt|Data (*.dat)|*.dat|CSV (*.csv)|*.csv"
                    .DefaultExt = "txt"
                    .FileName = "*.txt"

                    ' Cancel leaves this dialog open without exporting. Any result other than OK
                    ' or Cancel jumps to the error message.
                    Select Case .ShowDialog()
                        Case DialogResult.Cancel
                            Exit Sub
                        Case DialogResult.OK
                            Cursor.Current = Cursors.WaitCursor
                        Case Else
                            GoTo ErrExit
                    End Select

                    ' This local hides the FormatType property inside this block. It holds the
                    ' index of the selected format option.
                    Dim FormatType As Integer = GetOption(OPT_Format)
                    Dim Delim As String = ""

                    Select Case FormatType
                        Case 0
                            Delim = ","
                        Case 1
                            Delim = " "
                        Case 2
                            Delim = "  "
                        Case 3
                            Delim = vbTab
                    End Select

                    Dim Qual As String = ""

                    If CHK_Quotes.Checked Then
                        ' Chr(34) is a double quote, passed to ExportOutput as the qualifier.
                        Qual = Chr(34)
                    End If

                    ExportOutput(.FileName, Delim, Qual)

                End With

            Case 2 'OptionsSave
                SaveOutputFileDialog()

            Case 3 'OptionsSaveAs
                SaveOutputFileAsDialog()

        End Select

        Cursor.Current = Cursors.Default

        Me.DialogResult = DialogResult.OK
        Me.Close()

        Exit Sub
' Reached only from the file dialog's unexpected result. The form stays open afterwards.
ErrExit:

        Cursor.Current = Cursors.Default

        Beep()
        MsgBox("An error occurred while saving to file.", MsgBoxStyle.Exclamation, AFTAppName)

    End Sub

    Private Sub BTN_Cancel_Click() Handles BTN_Cancel.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub BTN_Help_Click() Handles BTN_Help.Click
    End Sub

    Private Sub BTN_Font_Click() Handles BTN_Font.Click

        ' Errors are ignored only when EXE_Mode is set.
        If EXE_Mode Then On Error Resume Next

        With New FontDialog

            ' The font dialog limits sizes to 6 through 14 points.
            .MinSize = 6
            .MaxSize = 14

            Dim style As FontStyle

            style = FontStyle.Regular

            If (FontBold) Then style = style Or FontStyle.Bold
            If (FontItalic) Then style = style Or FontStyle.Italic

            .Font = New Font(FontName, CSng(FontSize), style)
            Select Case .ShowDialog()
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Case Windows.Forms.DialogResult.OK
                    FontName = .Font.Name
                    ' CInt rounds half to even, so a chosen 10.5 becomes 10 and 11.5 becomes 12.
                    FontSize = CInt(.Font.Size)
                    FontBold = .Font.Bold
                    FontItalic = .Font.Italic
                    ShowFont()
                Case Else
                    MsgBox("An error occurred while retrieving your font.", MsgBoxStyle.Critical, AFTAppName)
            End Select
        End With

    End Sub

End Class
