' Reads and writes the application's INI file, its project files and the control file, and shows
' the open, save, print and font dialogs that lead into them. Every INI update follows one
' pattern: copy the lines up to a section heading into a temporary file, write the section anew,
' skip the old section's lines until the next heading, copy the rest, then copy the temporary file
' over the INI file. Saving a project writes headed sections in a fixed order. OpenBuildFile finds
' each section with LoadHeadingData and hands it to InputPrefRead, OutputPrefRead or UnitPrefRead.
' Module-level state is read by some procedures and persisted by others: the recent-file list, the
' printer font, the output and unit preferences, and the path objects.
#Region " Imports "

Imports System.IO
Imports Microsoft.Win32

#End Region 'Imports

Module IOFiles

#Region " Get Procedures "

    ''' <summary>
    ''' Returns up to nine lines of support.fil from the application directory, each followed by
    ''' vbNewLine, or an empty string when any step raised an error. Because of On Error Resume
    ''' Next, a failed open leaves Err.Number set, which skips the read loop and selects the empty
    ''' result.
    ''' </summary>
    Friend Function Get_DistributorText() As String

        Dim pathName As String
        Dim fileNum As Integer
        Dim distText As String
        Dim lineText As String
        Dim lineCount As Integer

        On Error Resume Next

        pathName = BuildFilePath("support.fil", APP_DIR, 0)
        fileNum = FreeFile()
        FileOpen(fileNum, pathName, OpenMode.Input)

        distText = ""
        lineText = ""
        If Err.Number = 0 Then
            'Get input from file.
            lineCount = 0
            ' The counter caps reading at nine lines: after the ninth line is appended the loop
            ' exits even if the file holds more.
            Do Until EOF(fileNum)
                lineText = LineInput(fileNum)
                ' Every line, the last included, gets a trailing newline; a file holding "A" and
                ' "B" yields "A" & vbNewLine & "B" & vbNewLine.
                distText = distText & lineText & vbNewLine
                lineCount += 1
                'Don't read forever...
                If lineCount >= 9 Then Exit Do
            Loop
        End If

        'Return text if everything was successful...
        If Err.Number = 0 Then
            ' Err.Number is still nonzero here if a LineInput failed part-way through the file, so
            ' partial text is discarded rather than returned.
            Get_DistributorText = distText
        Else
            Get_DistributorText = ""
        End If

        ' The close runs on every path; when the open failed, its own error is absorbed by On
        ' Error Resume Next.
        FileClose(fileNum)

    End Function

    ''' <summary>
    ''' Turns one input property on the main form into a comma-separated line for the project file:
    ''' type index, name, units, a mode code, then the values that mode needs. SaveBuildFile writes
    ''' the result after "Property #1= " or "Property #2= ", and ParseAndLoadInProp reads the same
    ''' field order back.
    ''' </summary>
    Friend Function GetInputProps(ByVal inputIndex As Integer) As String

        Dim propIndex As Integer = 0
        Dim propString As String = ""

        Select Case inputIndex
            Case 1
                With MainForm
                    Dim propType As propertyEnum = .Property1Type
                    Dim propName As String = .Property1Name
                    Dim propUnits As String = .Property1Units
                    Dim propVal1 As Double = .Property1Value1
                    Dim propVal2 As Double = .Property1Value2
                    Dim propInc As Double = .Property1Increment

                    ' The enum is stored as its integer value, so the reader can restore the combo
                    ' selection by index.
                    propIndex = propType
                    propString = propIndex.ToString & "," & propName
                    propString &= "," & propUnits.ToString
                    Select Case .InputMode
                        Case inputmodeEnum.inputmode2ndRange
                            propString &= "," & 0.ToString & "," & propVal1.ToString
                            propString &= "," & propVal2.ToString & "," & propInc.ToString
                        ' Two-point mode writes code 1 and two values; for type index 3 named
                        ' Pressure in psia with values 10 and 20 the line is
                        ' "3,Pressure,psia,1,10,20".
                        Case inputmodeEnum.inputmodeTwoPoints
                            propString &= "," & 1.ToString & "," & propVal1.ToString
                            propString &= "," & propVal2.ToString
                        ' Any other input mode writes code 0 followed by the first value only.
                        Case Else
                            propString &= "," & 0.ToString & "," & propVal1.ToString
                    End Select
                End With
            Case 2
                With MainForm
                    Dim propType As propertyEnum = .Property2Type
                    Dim propName As String = .Property2Name
                    Dim propUnits As String = .Property2Units
                    Dim propVal1 As Double = .Property2Value1
                    Dim propVal2 As Double = .Property2Value2
                    Dim propInc As Double = .Property2Increment

                    propIndex = propType
                    propString = propIndex.ToString & "," & propName
                    propString &= "," & propUnits
                    Select Case .InputMode
                        Case inputmodeEnum.inputmode2ndRange
                            propString &= "," & 2.ToString & "," & propVal1.ToString
                            propString &= "," & propVal2.ToString & "," & propInc.ToString
                        Case inputmodeEnum.inputmodeTwoPoints
                            propString &= "," & 1.ToString & "," & propVal1.ToString
                            propString &= "," & propVal2.ToString
                        Case Else
                            propString &= "," & 0.ToString & "," & propVal1.ToString
                    End Select
                End With
        End Select

        ' An inputIndex other than 1 or 2 matches no case and returns the empty string.
        Return propString

    End Function

    ''' <summary>
    ''' Reads one property line in the format GetInputProps writes and pushes its fields into that
    ''' property's controls on the main form. Fields are consumed left to right, so the order here
    ''' must mirror the writer. Any field that fails to parse jumps to InPropErr, which clears only
    ''' the first value box and leaves the combos as they were.
    ''' </summary>
    Private Sub ParseAndLoadInProp(ByVal propNum As Integer, ByVal dataLine As String)

        'Take in input property data from the specified data line,
        'and place it in the appropriate input controls.

        Dim startPos As Integer
        Dim sepType As sepTypeEnum
        Dim errCode As Integer
        Dim propTypeIndex As Integer
        Dim propName As String
        Dim propUnits As String
        Dim inputModeCode As Integer
        Dim propVal1 As Double
        Dim propVal2 As Double
        Dim propInc As Double

        startPos = 1
        sepType = sepTypeEnum.sepTypeComma
        errCode = 0
        propTypeIndex = 0
        propName = ""
        propUnits = ""
        inputModeCode = 0
        propVal1 = 0
        propVal2 = 0
        propInc = 0

        ' startPos is the shared read cursor: each Get...Data call reads the field at startPos and
        ' moves it on, and errCode becomes nonzero when the field is missing or cannot be parsed.
        GetIntegerData(dataLine, startPos, sepType, propTypeIndex, errCode)
        If errCode <> 0 Then GoTo InPropErr
        'Property name - read and ignore.
        GetStringData(dataLine, startPos, sepType, propName, errCode)
        If errCode <> 0 Then GoTo InPropErr
        ' Type indexes 9 and 10 carry no units, mode or values. For them propUnits stays empty,
        ' inputModeCode stays 0 and propVal1 stays 0 when the controls are filled below.
        If propTypeIndex < 9 OrElse propTypeIndex > 10 Then
            GetStringData(dataLine, startPos, sepType, propUnits, errCode)
            If errCode <> 0 Then GoTo InPropErr
            GetIntegerData(dataLine, startPos, sepType, inputModeCode, errCode)
            If errCode <> 0 Then GoTo InPropErr
            ' The mode code fixes how many numbers follow: 0 reads one value, 1 reads two, 2 reads
            ' the first value, the second value and the increment. A code outside 0 to 2 reads
            ' none, raises no error and changes no value box.
            If inputModeCode = 0 Then
                GetSingleData(dataLine, startPos, sepType, propVal1, errCode)
                If errCode = 0 Then
                    'All data successfully obtained.
                Else
                    GoTo InPropErr
                End If
            ElseIf inputModeCode = 1 Then
                GetSingleData(dataLine, startPos, sepType, propVal1, errCode)
                If errCode <> 0 Then GoTo InPropErr
                GetSingleData(dataLine, startPos, sepType, propVal2, errCode)
                If errCode = 0 Then
                    'All data successfully obtained.
                Else
                    GoTo InPropErr
                End If
            ElseIf inputModeCode = 2 Then
                GetSingleData(dataLine, startPos, sepType, propVal1, errCode)
                If errCode <> 0 Then GoTo InPropErr
                GetSingleData(dataLine, startPos, sepType, propVal2, errCode)
                If errCode <> 0 Then GoTo InPropErr
                GetSingleData(dataLine, startPos, sepType, propInc, errCode)
                If errCode <> 0 Then GoTo InPropErr
            End If
        End If

        With MainForm
            If propNum = 1 Then
                ' The type combo is set first and both unit lists are reloaded after it; only then
                ' is the saved units text looked up in the reloaded list.
                .CMB_Property1.AFTListSetSelectedItem(propTypeIndex)
                ' The other property's state selections are reloaded: argument 2 here, argument 1
                ' in the property 2 branch.
                LoadInputStateSelections(2, False)
                LoadStateUnits(.CMB_Property1, .CMB_Property1Units)
                LoadStateUnits(.CMB_Property2, .CMB_Property2Units)
                ' Find_ComboBox_ListIndex gives the position of the saved units text in the
                ' freshly loaded list, and that position becomes the selection.
                .CMB_Property1Units.SelectedIndex = Find_ComboBox_ListIndex(.CMB_Property1Units, propUnits)
                If inputModeCode = 0 Then
                    ' Assigning a Double to Text converts it using the current culture's number
                    ' format.
                    .TXT_Property1Value1.Text = propVal1
                ElseIf inputModeCode = 1 Then
                    .TXT_Property1Value1.Text = propVal1
                    .TXT_Property1Value2.Text = propVal2
                    .TXT_Property1Inc.Text = propInc
                ElseIf inputModeCode = 2 Then
                    .TXT_Property1Value1.Text = propVal1
                    .TXT_Property1Value2.Text = propVal2
                End If
            ElseIf propNum = 2 Then
                .CMB_Property2.AFTListSetSelectedItem(propTypeIndex)
                LoadInputStateSelections(1, False)
                LoadStateUnits(.CMB_Property2, .CMB_Property2Units)
                LoadStateUnits(.CMB_Property1, .CMB_Property1Units)
                .CMB_Property2Units.SelectedIndex = Find_ComboBox_ListIndex(.CMB_Property2Units, propUnits)
                If inputModeCode = 0 Then
                    .TXT_Property2Value1.Text = propVal1
                ElseIf inputModeCode = 1 Then
                    .TXT_Property2Value1.Text = propVal1
                    .TXT_Property2Value2.Text = propVal2
                ElseIf inputModeCode = 2 Then
                    .TXT_Property2Value1.Text = propVal1
                    .TXT_Property2Value2.Text = propVal2
                    .TXT_Property2Inc.Text = propInc
                End If
            End If
        End With
        Exit Sub

' Reached on the first field error. Fields already parsed are not applied, and clearing the first
' value box leaves the property visibly without a value.
InPropErr:
        If propNum = 1 Then
            MainForm.TXT_Property1Value1.Clear()
        ElseIf propNum = 2 Then
            MainForm.TXT_Property2Value1.Clear()
        End If

    End Sub

#End Region  'Get Procedures

#Region " Print Procedures "

    ''' <summary>
    ''' Shows the standard print dialog for printer setup. Cancel returns quietly, OK ends the
    ''' procedure with nothing more done here, and any other result shows an error box; On Error
    ''' Resume Next keeps a dialog failure from propagating.
    ''' </summary>
    Friend Sub PrintSetupDialog()

        'Displays printer setup options.

        Dim dlg As System.Windows.Forms.PrintDialog
        Dim result As DialogResult
        Dim errString As String

        On Error Resume Next

        dlg = New System.Windows.Forms.PrintDialog

        'Show the dialog...
        result = dlg.ShowDialog

        'Now read the result, and do the right thing...
        If result = DialogResult.Cancel Then Exit Sub
        If result <> DialogResult.OK Then
            errString = ("An error occurred while attempting to access " &
                         "printer setup.")
            MsgBox(Prompt:=errString, Buttons:=vbOKOnly + vbCritical,
                   Title:=AFTAppName)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Shows the print dialog and reports the choice through Accepted. Accepted is set True only on
    ''' OK and otherwise keeps whatever the caller passed in, so callers should start it at False.
    ''' OK also puts the cursor back to the default arrow.
    ''' </summary>
    Friend Sub PrintDialog(ByRef Accepted As Boolean)

        'Displays printer selection options.

        Dim dlg As System.Windows.Forms.PrintDialog
        Dim result As DialogResult
        Dim errString As String

        On Error Resume Next

        dlg = New System.Windows.Forms.PrintDialog
        result = dlg.ShowDialog

        'Now read the result, and do the right thing...
        If result = DialogResult.OK Then
            Cursor.Current = Cursors.Default
            Accepted = True
            Exit Sub
        ElseIf result = DialogResult.Cancel Then
            Exit Sub
        Else
            errString = "An error occurred while attempting to print."
            MsgBox(Prompt:=errString, Buttons:=vbOKOnly + vbCritical,
                   Title:=AFTAppName)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick the printer font, starting from the stored font globals. On OK it copies
    ''' the chosen name, size, bold and italic back into those globals and saves them to the INI
    ''' file through Write_INI_PrinterFont.
    ''' </summary>
    Friend Sub FontSelectDialog()

        'Displays Printer Font options.

        Dim dlg As FontDialog
        Dim result As DialogResult
        Dim fontFlags As FontStyle
        Dim errString As String

        On Error Resume Next

        dlg = New FontDialog
        ' The dialog offers only point sizes 6 through 14.
        dlg.MinSize = 6
        dlg.MaxSize = 14

        'Make sure the style of the font matches what's stored...
        fontFlags = 0
        ' Italic and Bold are separate FontStyle bits, so adding them is the same as combining
        ' them: Bold (1) plus Italic (2) gives 3, bold italic.
        If PrintFontItalic Then fontFlags += FontStyle.Italic
        If PrintFontBold Then fontFlags += FontStyle.Bold
        ' Presetting the dialog font makes the dialog open on the stored font rather than on a
        ' default one.
        dlg.Font = New Font(PrintFontName, PrintFontSize, fontFlags)

        result = dlg.ShowDialog()

        'Now read the result, and do the right thing...
        If result = DialogResult.Cancel Then Exit Sub
        If result <> DialogResult.OK Then
            errString = ("An error occurred while retrieving your " &
                         "font.")
            MsgBox(Prompt:=errString, Buttons:=vbOKOnly + vbCritical,
                   Title:=AFTAppName)
            Exit Sub
        End If

        'Set the global font specs.
        PrintFontName = dlg.Font.Name
        PrintFontSize = dlg.Font.Size
        PrintFontBold = dlg.Font.Bold
        PrintFontItalic = dlg.Font.Italic

        'Save these settings...
        Write_INI_PrinterFont()

    End Sub
#End Region 'Print Procedures

#Region " WRITE_INI Procedures "

    ''' <summary>
    ''' Rewrites the [Printer Font] section of the INI file from the PrintFont globals and leaves
    ''' every other section in place. Output goes to a temporary file in the application data
    ''' directory, and that file is copied over the INI file only once it is fully written.
    ''' </summary>
    Friend Sub Write_INI_PrinterFont()

        Dim inputText As String
        Dim tempFileName As String
        Dim infileNum As Integer
        Dim outfileNum As Integer

        On Error GoTo Write_INI_PrinterFontErr

        ' Every INI-rewrite procedure in this module uses this same temporary file name, so two
        ' rewrites cannot overlap without overwriting each other's output.
        tempFileName = BuildFilePath("fthmtemp.fil", APP_DATA_DIR, 0)
        outfileNum = FreeFile()
        FileOpen(outfileNum, tempFileName, OpenMode.Output)

        infileNum = FreeFile()
        FileOpen(infileNum, INI_FileName, OpenMode.Input)

        'Copy all data not associated with this section...
        inputText = ""
        Do
            ' The heading test comes before the read, so the heading line itself is copied before
            ' the loop stops. Every copied line is trimmed of surrounding spaces.
            If inputText = "[Printer Font]" Or EOF(infileNum) Then Exit Do
            inputText = LineInput(infileNum)
            inputText = Trim$(inputText)
            PrintLine(outfileNum, inputText)
        Loop

        'Add the heading if we hit end of file...
        If EOF(infileNum) Then PrintLine(outfileNum, "[Printer Font]")

        'Rewrite fonts...
        PrintLine(outfileNum, "Name= " & PrintFontName)
        ' Str puts a leading space before non-negative numbers and Trim removes it, so a size of
        ' 10 is written as "Size= 10". Read_INI_PrinterFont expects these four keys in exactly
        ' this order.
        PrintLine(outfileNum, "Size= " & Trim(Str(PrintFontSize)))
        PrintLine(outfileNum, "Italic= " & Trim(Str(PrintFontItalic)))
        PrintLine(outfileNum, "Bold= " & Trim(Str(PrintFontBold)))

        'Skip over the section we're updating in the original file...
        inputText = ""
        ' Old section lines are read and dropped until a line starting with "[" is read or the
        ' file ends; a heading read here belongs to the next section.
        Do
            If Left(inputText, 1) = "[" Or EOF(infileNum) Then Exit Do
            inputText = LineInput(infileNum)
        Loop

        'Now concat the remainder of the file...
        If Not EOF(infileNum) Then
            ' The skip loop consumed that next heading, so it is written here before the remaining
            ' lines are copied.
            PrintLine(outfileNum, inputText)

            inputText = ""
            Do While Not EOF(infileNum)
                inputText = LineInput(infileNum)
                inputText = Trim$(inputText)
                PrintLine(outfileNum, inputText)
            Loop
        End If

        'Make sure we get a blank line...
        PrintLine(outfileNum)

        'File is complete.  Clean and make sure.
        FileClose(outfileNum)
        FileClose(infileNum)

        'Copy the temp file over, now...
        FileCopy(tempFileName, INI_FileName)
        ' The temporary file is deleted only after the copy succeeds; a failing copy jumps to the
        ' handler instead.
        Kill(tempFileName)

        Exit Sub

Write_INI_PrinterFontErr:

        ' When the INI file does not exist yet, an empty one is created and Resume re-executes the
        ' statement that failed. The input open then succeeds, the copy loop reaches end of file
        ' at once, and the file ends up holding just the new section.
        If Err.Number = 53 Then
            '.INI file doesn't exist.  Create it and resume.
            FileOpen(infileNum, INI_FileName, OpenMode.Output)
            FileClose(infileNum)
            Resume
        End If

        ' Any other error closes both files and removes the temporary file; the INI file has not
        ' yet been replaced at that point.
        FileClose(outfileNum)
        FileClose(infileNum)

        Kill(tempFileName)

    End Sub

#End Region 'Write_INI Procedures

#Region " READ_INI Procedures "

    ''' <summary>
    ''' Loads the printer font globals from the [Printer Font] section and expects the Name, Size,
    ''' Italic and Bold lines directly after the heading, in that order. A missing section, a key
    ''' out of order or a conversion error all fall back to Arial, size 10, not bold, not italic.
    ''' </summary>
    Friend Sub Read_INI_PrinterFont()

        Dim inputText As String
        Dim infileNum As Integer

        On Error GoTo Read_INI_Control_Err

        infileNum = FreeFile()
        FileOpen(infileNum, INI_FileName, OpenMode.Input)

        'Read in printer fonts, if any exist...
        inputText = ""
        ' Scans forward until the heading is read or the file ends; if the heading is the file's
        ' last line, the end-of-file test below also chooses the defaults.
        Do
            If inputText = "[Printer Font]" Or EOF(infileNum) Then Exit Do
            inputText = LineInput(infileNum)
        Loop

        'If we found return font...
        If Not EOF(infileNum) Then
            'Name.
            inputText = LineInput(infileNum)
            inputText = Trim$(inputText)
            If Left(inputText, 4) <> "Name" Then GoTo Read_INI_Control_Err
            ' The value starts after the key and its equals sign, so one character more than the
            ' key's length is dropped. "Name= Arial" has 11 characters; Right keeps 6, giving "
            ' Arial", which Trim turns into "Arial".
            inputText = Right(inputText, Len(inputText) - 5)
            PrintFontName = Trim(inputText)

            'Size.
            inputText = LineInput(infileNum)
            inputText = Trim$(inputText)
            If Left(inputText, 4) <> "Size" Then GoTo Read_INI_Control_Err
            inputText = Right(inputText, Len(inputText) - 5)
            PrintFontSize = CSingle(inputText, False, False)

            'Italic.
            inputText = LineInput(infileNum)
            inputText = Trim$(inputText)
            If Left(inputText, 6) <> "Italic" Then GoTo Read_INI_Control_Err
            ' "Italic" has six letters, so seven characters are dropped here instead of five.
            inputText = Right(inputText, Len(inputText) - 7)
            PrintFontItalic = CBoolean(inputText)

            'Bold.
            inputText = LineInput(infileNum)
            inputText = Trim$(inputText)
            If Left(inputText, 4) <> "Bold" Then GoTo Read_INI_Control_Err
            inputText = Right(inputText, Len(inputText) - 5)
            PrintFontBold = CBoolean(inputText)

        Else
            'We didn't find font...set defaults.
            PrintFontName = "Arial"
            PrintFontSize = 10
            PrintFontBold = False
            PrintFontItalic = False
        End If

        'Done.  Clean up..
        FileClose(infileNum)
        Exit Sub

Read_INI_Control_Err:

        ' Err is reset and On Error Resume Next is set so that closing a file that may never have
        ' opened does not raise a second error inside the handler.
        Err.Number = 0
        On Error Resume Next
        FileClose(infileNum)

        'Set defaults.
        PrintFontName = "Arial"
        PrintFontSize = 10
        PrintFontBold = False
        PrintFontItalic = False

    End Sub

    ''' <summary>
    ''' Reads the unit and output preferences from the application .INI file.
    ''' </summary>
    ''' <param name="sourceType">Source of the preferences.</param>
    ''' <remarks></remarks>
    Friend Sub Read_INI_File(ByVal sourceType As Integer)

        Dim filenum As Integer

        On Error GoTo Read_INI_File_Err

        filenum = FreeFile()
        ' The INI file is opened and closed at once only to test that it exists; if the open
        ' fails, control jumps to the handler and neither preference section is read.
        FileOpen(filenum, INI_FileName, OpenMode.Input)
        FileClose(filenum)

        'The INI file may set units and output settings...
        Read_INI_UnitPref(SourceType:=sourceType)
        ' Unit preferences are read before output preferences, and each reader opens the INI file
        ' itself. sourceType is passed by reference, so a change the unit reader makes to it
        ' carries into the output reader.
        Read_INI_OutputPref(SourceType:=sourceType)
        'DONE.  Clean up.
        FileClose(filenum)
        Exit Sub

Read_INI_File_Err:

        FileClose(filenum)

    End Sub

#End Region ' Read_INI Procedures

#Region " OPEN_AS Procedures "

    ''' <summary>
    ''' Asks for a project file and, on OK, resets the project objects and starts a new project
    ''' before loading the chosen file with OpenBuildFile, so the previous project's data is gone
    ''' before loading begins.
    ''' </summary>
    Friend Sub OpenProjectDialog()

        Dim dlg As OpenFileDialog
        Dim result As DialogResult
        Dim errString As String

        On Error Resume Next

        dlg = New OpenFileDialog
        dlg.Title = "Open"
        dlg.Filter = ("Tornevia Viewer (*.cpv)|*.cpv|All (*.*)|*.*")
        ' The filter's first entry lists only .cpv files; the second lets any file be picked, and
        ' OpenBuildFile then checks it by its first line.
        dlg.DefaultExt = "*.cpv"
        dlg.FileName = "*.cpv"
        dlg.Multiselect = False

        'Display the dialog...
        result = dlg.ShowDialog

        'Read the dialog result and do the right thing...
        If result = DialogResult.OK Then

            'First, create our project objects...
            InitializeProjectObjects()
            NewProject()

            'File OK - try to open it...
            ProjectPathName = dlg.FileName
            ProjectName = dlg.SafeFileName
            ' The extension is cut at the last dot: "pump.cpv" has its dot at position 5, and
            ' Substring(0, 4) returns "pump". A name with no dot gives a length of -1; Substring
            ' raises, and On Error Resume Next leaves ProjectName as the full file name.
            ProjectName = ProjectName.Substring(0, InStrRev(ProjectName, ".") - 1)
            Dim cancel As Boolean = False
            ' OpenBuildFile shows its own messages, so no further error handling follows here.
            OpenBuildFile(ErrorFlag:=cancel)
        ElseIf result = DialogResult.Cancel Then
            Exit Sub
        Else
            errString = "An error occurred while opening your project."
            MsgBox(Prompt:=errString, Buttons:=vbOKOnly + vbCritical,
                   Title:=AFTAppName)
            Exit Sub
        End If

    End Sub

#End Region 'OPEN_AS Procedures

#Region " SAVE_AS Procedures "

    ''' <summary>
    ''' Saves straight to ProjectPathName when the project already has a name. Otherwise it runs the
    ''' Save As dialog, which sets CancelOp when the user cancels.
    ''' </summary>
    Friend Sub SaveProjectDialog(Optional ByRef CancelOp As Boolean = False)

        ' The name test trims and upper-cases first, so "untitled " also counts as never saved.
        If UCase(Trim(ProjectName)) <> "UNTITLED" Then
            CancelOp = False
            Cursor.Current = Cursors.WaitCursor
            SaveBuildFile()
            Cursor.Current = Cursors.Default
        Else
            'Project was never saved - do SaveAs.
            SaveProjectAsDialog(CancelOp)
        End If

    End Sub

    ''' <summary>
    ''' Writes the whole project file, overwriting ProjectPathName: a title line, then the
    ''' [APPLICATION], [INPUT PREFERENCES], [OUTPUT PREFERENCES] and [UNIT PREFERENCES] sections,
    ''' each ended by a blank line. OpenBuildFile checks the title line first and then finds the
    ''' sections by heading. ModelSavedFlag is set only after every section has been written.
    ''' </summary>
    Friend Sub SaveBuildFile(Optional ByVal SuperFileNum As Integer = 0,
                             Optional ByVal StartingScenarioIndex As Integer = 0,
                             Optional ByVal IncludeChildren As Boolean = True)

        'Saves basic build file data.  Care must be taken when modifying the order of 
        'output to this file, as this procedure is shared by Open and SaveAs.  In other
        'words, we assume that the Heading Section always comes up first!!!

        Dim filenum As Integer
        Dim errString As String

        On Error GoTo Save_Build_Err

        filenum = FreeFile()
        ' Output mode truncates any existing file, so a failure part-way through leaves a
        ' shortened project file on disk.
        FileOpen(filenum, ProjectPathName, OpenMode.Output)

        'Tell the world this is a Tornevia Viewer input file...
        PrintLine(filenum, "AFT Tornevia Viewer " & GetAppVersionString(1) & " Input File")
        PrintLine(filenum)

        'Application tags...
        PrintLine(filenum, "[APPLICATION]")
        PrintLine(filenum, "AppName= " & AppName)
        PrintLine(filenum, "Version= " & AppVersion)
        PrintLine(filenum)

        'Input properties.
        PrintLine(filenum, "[INPUT PREFERENCES]")
        ' The input mode is stored as an integer under "Prop Type", the key InputPrefRead reads it
        ' back from.
        PrintLine(filenum, "Prop Type= " & CInt(MainForm.InputMode))
        TransferAliasToFluidObject()
        PrintLine(filenum, "Fluid= " & WorkingFluidObj.BuildData)
        PrintLine(filenum, "MixtureBasis= " & CStr(MixtureBasis))
        ' Each property line uses the comma format built by GetInputProps and parsed back by
        ' ParseAndLoadInProp.
        PrintLine(filenum, "Property #1= " & GetInputProps(1))
        PrintLine(filenum, "Property #2= " & GetInputProps(2))
        PrintLine(filenum)

        'Output preferences
        PrintLine(filenum, "[OUTPUT PREFERENCES]")
        ' SaveOutputPrefs and SaveUnitPref write the same key lines here that they write into the
        ' INI file, so OutputPrefRead and UnitPrefRead parse both sources.
        SaveOutputPrefs(filenum)
        PrintLine(filenum)

        'Unit preferences
        PrintLine(filenum, "[UNIT PREFERENCES]")
        SaveUnitPref(FileNum:=filenum)
        PrintLine(filenum)

        'DONE.  Close the file...
        Call FileClose(filenum)

        ModelSavedFlag = True

        Exit Sub


Save_Build_Err:

        ' The runtime's error description goes on its own line, indented by six spaces; the file
        ' is closed afterwards so its number is released.
        If Err.Number = 0 Then
            errString = "An unknown error has occurred during file save to disk."
        Else
            errString = "The following error has occurred during file save to disk:" & vbCrLf
            errString &= Space(6) & Err.Description
        End If
        Beep()
        MsgBox(Prompt:=errString, Buttons:=vbOKOnly + vbExclamation,
               Title:=AFTAppName)
        FileClose(filenum)

    End Sub

    ''' <summary>
    ''' Asks for a save location, derives ProjectName from the chosen path and writes the project.
    ''' It then moves the path to the front of the recent-file list, refreshes the menu, persists
    ''' the list and updates the window caption. Cancel sets CancelOp, so callers such as
    ''' SaveProjectDialog can abandon what they were doing.
    ''' </summary>
    Friend Sub SaveProjectAsDialog(Optional ByRef CancelOp As Boolean = False)

        Dim dlg As SaveFileDialog
        Dim result As DialogResult
        Dim errString As String

        On Error Resume Next

        dlg = New SaveFileDialog
        dlg.Title = "Save As"
        dlg.Filter = ("Tornevia Viewer (*.cpv)|*.cpv")
        ' With DefaultExt set, the dialog appends .cpv when the user types a name without an
        ' extension, so the dot search below normally finds one.
        dlg.DefaultExt = "cpv"
        dlg.FileName = "*.cpv"
        ' A named project opens the dialog on its own name instead of the *.cpv pattern.
        If ProjectName <> "Untitled" Then dlg.FileName = ProjectName

        'Show this dialog...
        result = dlg.ShowDialog()

        'Read the dialog result and do the right thing...
        If result = DialogResult.OK Then
            'File OK - try to write it to disk...
            Cursor.Current = Cursors.WaitCursor
            ProjectPathName = dlg.FileName
            ' Example: in "C:\Work\pump.cpv" the last "\" (here "/") is at position 8, so Substring(8)
            ' gives "pump.cpv". The next line cuts that to "pump".
            ProjectName = ProjectPathName.Substring(Math.Max(InStrRev(ProjectPathName, "\"),
                                                             InStrRev(ProjectPathName, "/")))
            ProjectName = ProjectName.Substring(0, InStrRev(ProjectName,
                                                             ".") - 1)
            ' Update_INI_LastFiles must run before Update_LastFileOnMenus and Write_INI_LastFiles,
            ' because both of those read the reordered LastFile array.
            SaveBuildFile()
            Update_INI_LastFiles()
            Update_LastFileOnMenus()
            Write_INI_LastFiles()
            SetWindowCaption()
            Cursor.Current = Cursors.Default
        ElseIf result = DialogResult.Cancel Then
            CancelOp = True
            Exit Sub
        Else
            errString = "An error occurred while saving your project."
            MsgBox(Prompt:=errString, Buttons:=vbOKOnly + vbExclamation,
                   Title:=AFTAppName)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Moves ProjectPathName to the front of the LastFile array and shifts the entries before it
    ''' back by one. With [a, b, c, d] and the path equal to c at index 2, the shift copies b to 2
    ''' and a to 1, then c goes to 0, giving [c, a, b, d].
    ''' </summary>
    Friend Sub Update_INI_LastFiles()

        Dim ndx As Integer
        Dim delNdx As Integer
        Dim lastNdx As Integer

        'If we're debugging in the IDE we want to see the error(s)...
        If EXE_Mode Then On Error Resume Next

        ' An untitled project has no path to remember, so the list is left alone.
        If ProjectPathName <> "Untitled" Then
            lastNdx = LastFile.Count - 1

            'Locate this spot in the list...
            ndx = 0
            ' After this loop ndx is the index of the match, or LastFile.Count when the path is
            ' not in the list.
            For ndx = 0 To lastNdx
                If (LastFile(ndx) = ProjectPathName) Then Exit For
            Next ndx

            'Shift previous spots up as required...
            For delNdx = ndx To 1 Step -1
                ' Empty slots are not copied forward, so a blank entry never overwrites a filled
                ' one behind it.
                If LastFile(delNdx - 1).Length > 0 Then
                    LastFile(delNdx) = LastFile(delNdx - 1)
                End If
            Next delNdx


            'Put at root...
            LastFile(0) = ProjectPathName

        End If

    End Sub

#End Region ' SAVE_AS Procedures

#Region " Load Input Data Procedures "

    ''' <summary>
    ''' Loads output preferences from the [Output Preferences] section through OutputPrefRead and
    ''' returns True when the section was read. A SourceType of 1 is treated as 0, meaning the INI
    ''' file. For other values the heading is first looked up with file number -1; if it is absent
    ''' there, the lookup is retried in the INI file with SourceType set to 0, which is passed back
    ''' to the caller.
    ''' </summary>
    Friend Function Read_INI_OutputPref(ByRef SourceType As Integer) As Boolean

        Dim errString As String
        Dim INIFileNum As Integer
        Dim LoadStatus As Long
        Dim allRequired As Boolean

        On Error GoTo ReadOutputPrefErr

        ' SourceType is ByRef, so the caller also sees this change from 1 to 0.
        If SourceType = 1 Then SourceType = 0

CheckSectionAgain:
        errString = ""
        INIFileNum = -1
        If SourceType = 0 Then
            errString = "Opening " & INI_FileName
            INIFileNum = FreeFile()
            FileOpen(INIFileNum, INI_FileName, OpenMode.Input)
        End If

        LoadStatus = 0
        LoadHeadingData(INIFileNum, "[Output Preferences]", LoadStatus, False)
        ' LoadStatus 0 means the heading was not found. When reading the INI file, that ends the
        ' read with the function's default result False and the current preferences unchanged.
        If LoadStatus = 0 Then
            If SourceType = 0 Then
                FileClose(INIFileNum)
                Exit Function
            Else
                FileClose(INIFileNum)
                SourceType = 0
                GoTo CheckSectionAgain
            End If
        End If

        ' With allRequired False, the test after OutputPrefRead always takes the
        ' close-and-return-True branch; only a runtime error reaches the handler.
        allRequired = False
        OutputPrefRead(allRequired, errString)
        If errString.Length > 0 And allRequired Then
            GoTo ReadOutputPrefErr
        Else
            FileClose(INIFileNum)
            Return True
        End If

ReadOutputPrefErr:

        ' The message and the default output preferences are applied only when the file is not at
        ' its end; an error at end of file just closes the file and returns False with the
        ' preferences as they stand.
        If Not EOF(INIFileNum) Then
            'Only notify user of error if we're reading from the .INI file,
            'otherwise silently read default data...
            errString = "Error reading " & INI_FileName & " custom output preferences. "
            errString &= AppName & " default output preferences were used."
            Beep()
            MsgBox(Prompt:=errString, Buttons:=vbOKOnly + vbExclamation,
                   Title:=AFTAppName)
            LoadOutputPrefDefaults()
        End If
        FileClose(INIFileNum)
        Return False

    End Function

    ''' <summary>
    ''' Reads the output-preference key lines through GetInputLine and fills OutputData. Each key is
    ''' read only if the previous step passed its test, which holds when AllRequired is 0 or the key
    ''' was found; with AllRequired nonzero, a missing key stops everything after it. Values that
    ''' fail to parse get defaults: 6 digits, no exponential, alignment 0, limit 6, short names 0,0,
    ''' wrap headers 0,1, and column-then-row order.
    ''' </summary>
    Friend Sub OutputPrefRead(ByVal AllRequired As Integer, ByRef ErrLocation As String)

        Dim errLCV As Integer
        Dim inputString As String
        Dim propertyIndexes() As String
        Dim unitList() As String
        Dim shownPropCount As Integer
        Dim newNdx As Integer
        Dim tempOutput() As ShownParameter
        Dim outNdx As Integer


        errLCV = 0
        inputString = ""

        '-------------------------
        'Get property index array
        '-------------------------
        GetInputLine("Property Order", errLCV, inputString, ErrLocation)

        ' A nonzero line value from GetInputLine is treated as "key found".
        If AllRequired = 0 OrElse errLCV <> 0 Then

            'Split the input...
            propertyIndexes = inputString.Split(CChar(","))

            'Get the unit list...
            GetInputLine("Property Units", errLCV, inputString, ErrLocation)

            If AllRequired = 0 OrElse errLCV <> 0 Then

                'Split the line here...
                unitList = inputString.Split(CChar(","))

                ' ReDim with the longer list's length gives one extra slot, because slot 0 stays
                ' unused and entries start at index 1. For "Property Order= 3,x,7" and "Property
                ' Units= psia,,K" there are three fields each and four slots; after the loop, slot
                ' 1 holds 3/psia, slot 2 has index 0, and slot 3 holds 7/K.
                ReDim tempOutput(Math.Max(propertyIndexes.Length, unitList.Length))
                shownPropCount = 0
                For outNdx = 1 To tempOutput.Length - 1
                    'Get property.
                    Dim propInd As Integer
                    Try
                        ' A missing or non-numeric index marks the slot 0 so the compacting loop
                        ' below drops it; an index list shorter than the unit list reaches this
                        ' case through IndexOutOfRangeException.
                        If Not Integer.TryParse(propertyIndexes(outNdx - 1), propInd) Then
                            tempOutput(outNdx).PropertyIndex = 0
                            Continue For
                        End If
                    Catch ex As System.IndexOutOfRangeException
                        tempOutput(outNdx).PropertyIndex = 0
                        Continue For
                    End Try
                    shownPropCount += 1

                    'Get Units.
                    Dim units As String
                    Try
                        ' Blank or missing units become EMPTY_VALUE, the same placeholder
                        ' SaveOutputPrefs writes, which keeps units matched to indexes by
                        ' position.
                        If Not String.IsNullOrWhiteSpace(unitList(outNdx - 1)) Then
                            units = unitList(outNdx - 1)
                        Else
                            units = EMPTY_VALUE
                        End If
                    Catch ex As System.IndexOutOfRangeException
                        units = EMPTY_VALUE
                    End Try

                    tempOutput(outNdx).PropertyIndex = propInd
                    tempOutput(outNdx).Units = units
                Next

                'Create an array just sized for the properties shown to the user
                'and the units for those properties.
                ReDim OutputData.ShownParameters(shownPropCount)
                ' ShownParameters keeps the 1-based layout: ReDim with the count gives slots 0 to
                ' count, and copying starts at 1. Slot 0 of tempOutput has index 0 and is skipped
                ' by the same test. In the example above shownPropCount is 2, and the result is
                ' slot 1 = 3/psia and slot 2 = 7/K.
                newNdx = 1

                'Add variables in order.  Compress the array if some
                'variables were not selected for output.
                For Each param As ShownParameter In tempOutput
                    If param.PropertyIndex > 0 Then
                        OutputData.ShownParameters(newNdx) = param
                        newNdx = newNdx + 1
                    End If
                Next

                'Get input digits.
                With OutputData
                    GetInputLine("Digits", errLCV, inputString, ErrLocation)

                    If AllRequired = 0 OrElse errLCV <> 0 Then

                        'Read in digits.
                        Dim value As Integer
                        ' TryParse accepts leading and trailing white space; any other non-integer
                        ' text falls back to 6 digits.
                        If Int32.TryParse(inputString, value) Then
                            .Digits = value
                        Else
                            .Digits = 6
                        End If

                        'Get exponential switch.
                        GetInputLine("Use Exponential", errLCV, inputString, ErrLocation)
                        If AllRequired = 0 OrElse errLCV <> 0 Then

                            'Read in exponential.
                            If Int32.TryParse(inputString, value) Then
                                .Exponential = value
                            Else
                                .Exponential = 0
                            End If

                            'Get dec align switch.
                            GetInputLine("Column Alignment", errLCV, inputString, ErrLocation)
                            If AllRequired = 0 OrElse errLCV <> 0 Then

                                'Read in alignment.
                                If Int32.TryParse(inputString, value) Then
                                    .DecAlign = value
                                Else
                                    .DecAlign = 0
                                End If

                                'Get digit limit.
                                GetInputLine("Magnitude Limit", errLCV, inputString, ErrLocation)
                                If AllRequired = 0 OrElse errLCV <> 0 Then

                                    'Read in limit.
                                    If Int32.TryParse(inputString, value) Then
                                        .Limit = value
                                    Else
                                        .Limit = 6
                                    End If

                                    'Get short names.
                                    GetInputLine("Use Short Names", errLCV, inputString, ErrLocation)
                                    If AllRequired = 0 OrElse errLCV <> 0 Then

                                        'Split the line here...
                                        Dim shortNames() As String = inputString.Split(CChar(","))
                                        ' The paired settings need exactly two comma-separated
                                        ' fields. Any other count resets both halves to their
                                        ' defaults, while a single bad field resets only its own
                                        ' half.
                                        If shortNames.Length = 2 Then
                                            If Int32.TryParse(shortNames(0), value) Then
                                                .ShortNames(0) = value
                                            Else
                                                .ShortNames(0) = 0
                                            End If

                                            If Int32.TryParse(shortNames(1), value) Then
                                                .ShortNames(1) = value
                                            Else
                                                .ShortNames(1) = 0
                                            End If
                                        Else
                                            .ShortNames(0) = 0
                                            .ShortNames(1) = 0
                                        End If

                                        'Get wrap headers
                                        GetInputLine("Wrap Headers", errLCV, inputString, ErrLocation)
                                        If AllRequired = 0 OrElse errLCV <> 0 Then

                                            'Split the line here...
                                            Dim splitHeaders() As String = inputString.Split(CChar(","))
                                            ' The Wrap Headers defaults differ by half: the first
                                            ' falls back to 0, the second to 1.
                                            If splitHeaders.Length = 2 Then
                                                If Int32.TryParse(splitHeaders(0), value) Then
                                                    .WrapHeaders(0) = value
                                                Else
                                                    .WrapHeaders(0) = 0
                                                End If

                                                If Int32.TryParse(splitHeaders(1), value) Then
                                                    .WrapHeaders(1) = value
                                                Else
                                                    .WrapHeaders(1) = 1
                                                End If
                                            Else
                                                .WrapHeaders(0) = 0
                                                .WrapHeaders(1) = 1
                                            End If

                                            'Get Row/Col Preference.
                                            GetInputLine("Row Col Order", errLCV, inputString, ErrLocation)
                                            If AllRequired = 0 OrElse errLCV <> 0 Then

                                                'Split the line here...
                                                Dim rowcol() As String = inputString.Split(CChar(","))
                                                ' The row/column values are cast straight to
                                                ' rowcolEnum; the defaults are column data first,
                                                ' row data second.
                                                If rowcol.Length = 2 Then
                                                    If Int32.TryParse(rowcol(0), value) Then
                                                        .RowColOrder(0) = CType(value, rowcolEnum)
                                                    Else
                                                        .RowColOrder(0) = rowcolEnum.rowcolColData
                                                    End If

                                                    If Int32.TryParse(rowcol(1), value) Then
                                                        .RowColOrder(1) = CType(value, rowcolEnum)
                                                    Else
                                                        .RowColOrder(1) = rowcolEnum.rowcolRowData
                                                    End If
                                                Else
                                                    .RowColOrder(0) = rowcolEnum.rowcolColData
                                                    .RowColOrder(1) = rowcolEnum.rowcolRowData
                                                End If

                                                ' AllRequired is an Integer, so Not is bitwise: Not
                                                ' 0 is -1 and Not 1 is -2, both true. ErrLocation is
                                                ' therefore kept only when AllRequired is -1, the
                                                ' value a Boolean True converts to. The clearing
                                                ' happens only when every key was reached.
                                                If Not AllRequired Then ErrLocation = ""
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the project's [INPUT PREFERENCES] section into the form and the working fluid: input
    ''' mode, mixture basis, the fluid, then the two input properties. A missing fluid line sets
    ''' ErrLocation and returns before the properties are read; OpenBuildFile treats a non-empty
    ''' ErrLocation as a failed load.
    ''' </summary>
    Friend Sub InputPrefRead(ByVal AllRequired As Integer, ByRef ErrLocation As String)

        Dim inputString As String
        Dim currentLine As Long

        inputString = ""
        currentLine = 0
        ErrLocation = ""

        'Get input mode.
        GetInputLine("Prop Type", currentLine, inputString, ErrLocation)
        ' A missing "Prop Type" key leaves the line value at 0, and the input mode then defaults
        ' to 0.
        If currentLine = 0 Then inputString = "0"
        MainForm.InputMode = CInt(inputString)

        'Get Input Basis.
        MixtureBasis = DB_FLUID_FRACTION_MASS
        ' The basis defaults to mass fraction and is replaced only when GetInputLine reports no
        ' error; a miss clears ErrLocation so it does not fail the whole section.
        GetInputLine("Mixture Basis", currentLine, inputString, ErrLocation)
        If Len(ErrLocation) = 0 Then
            MixtureBasis = CInteger(inputString)
        Else
            ErrLocation = ""
        End If

        'Get Mixture
        GetInputLine("Fluid", currentLine, inputString, ErrLocation)
        If currentLine > 0 Then
            WorkingFluidObj = Nothing
            ' A new fluid object replaces the previous one. The basis read from the file is then
            ' replaced by the fluid's own fraction type, where the fluid record holds one.
            WorkingFluidObj = New CFluid()
            WorkingFluidObj.ParseData(inputString)

            'Update the mixture basis...
            If WorkingFluidObj.MixtureFractionType > 0 Then MixtureBasis = WorkingFluidObj.MixtureFractionType

            'Add this data to the tree...
            LoadTorneviaIntoTree()
        Else
            ' Property lines are not read when no fluid was given, so the property controls stay
            ' as they were.
            ErrLocation = "No input fluid specified."
            Exit Sub
        End If

        GetInputLine("Property #1", currentLine, inputString, ErrLocation)
        ' Each property line is parsed only if its key was found; a missing line leaves that
        ' property's controls unchanged.
        If currentLine > 0 Then ParseAndLoadInProp(propNum:=1, dataLine:=inputString)
        GetInputLine("Property #2", currentLine, inputString, ErrLocation)
        If currentLine > 0 Then ParseAndLoadInProp(propNum:=2, dataLine:=inputString)

        'Clear any errors if we don't have to return a good file...
        If Not AllRequired Then ErrLocation = ""

    End Sub

#End Region ' Load Input Data Procedures

#Region " WRITE_INI Procedures: Unit Preferences "

    ''' <summary>
    ''' Rewrites the [Unit Preferences] section of the INI file with the lines SaveUnitPref
    ''' produces, using the same temporary-file copy as Write_INI_PrinterFont: copy up to the
    ''' heading, write the section, skip the old lines, copy the rest, replace the INI file.
    ''' </summary>
    Friend Sub Write_INI_UnitPref()

        'Updates INI file with current unit prefs.

        Dim tempFileName As String
        Dim infileNum As Integer
        Dim outfileNum As Integer
        Dim lineText As String
        Dim errText As String


        On Error GoTo Write_INI_UnitPrefErr


        tempFileName = BuildFilePath("fthmtemp.fil", APP_DATA_DIR, 0)
        outfileNum = FreeFile()
        FileOpen(outfileNum, tempFileName, OpenMode.Output)

        infileNum = FreeFile()
        FileOpen(infileNum, INI_FileName, OpenMode.Input)

        'Copy all data not associated with Unit Preferences...
        lineText = ""
        Do
            If lineText = "[Unit Preferences]" Or EOF(infileNum) Then Exit Do
            lineText = LineInput(infileNum)
            lineText = Trim$(lineText)
            PrintLine(outfileNum, lineText)
        Loop

        'Add the heading if we hit end of file...
        If EOF(infileNum) Then PrintLine(outfileNum, "[Unit Preferences]")

        'Rewrite unit preferences...
        SaveUnitPref(FileNum:=outfileNum)

        'Skip over the section we're updating in the original file...
        lineText = ""
        ' The skip loop starts from an empty string, so its first pass reads at least one line
        ' unless the file has already ended.
        Do
            If Left(lineText, 1) = "[" Or EOF(infileNum) Then Exit Do
            lineText = LineInput(infileNum)
        Loop

        'Now concat the remainder of the file...
        If Not EOF(infileNum) Then
            PrintLine(outfileNum, lineText)
            lineText = ""
            Do While Not EOF(infileNum)
                lineText = LineInput(infileNum)
                lineText = Trim$(lineText)
                PrintLine(outfileNum, lineText)
            Loop
        End If

        'Make sure we get a blank line...
        PrintLine(outfileNum)

        'File is complete.  Clean and make sure.
        FileClose(outfileNum)
        FileClose(infileNum)

        'Copy the temp file over, now...
        FileCopy(tempFileName, INI_FileName)
        Kill(tempFileName)

        Exit Sub

Write_INI_UnitPrefErr:

        FileClose(infileNum)

        If Err.Number = 53 Then
            '.INI file doesn't exist.  Create it and resume.
            FileOpen(infileNum, INI_FileName, OpenMode.Output)
            FileClose(infileNum)
            ' Resume retries the failed input open, which now finds the empty file, and the
            ' section is then written as the file's only content.
            Resume
        End If

        'See if we can provide a message...
        errText = ("Error updating initialization file. User " &
                     "updates not made.")
        ' Other errors show an information box and abandon the update; the temporary file is then
        ' deleted.
        MsgBox(Prompt:=errText, Buttons:=vbOKOnly + vbInformation,
               Title:=AFTAppName)

        'Clean up and delete temp file if it exists...
        FileClose(outfileNum)
        FileClose(infileNum)
        Kill(tempFileName)


    End Sub

    ''' <summary>
    ''' Writes the unit-preference key lines to a file that is already open: the unit system, the 38
    ''' preferred-unit entries (indexes 0 to 37) as one comma-separated line, whatever
    ''' WriteUnitConfig writes, then the atmospheric pressure as value and units. It serves both the
    ''' project file and the INI file, so UnitPrefRead reads the same keys from either.
    ''' </summary>
    Friend Sub SaveUnitPref(ByVal FileNum As Integer)

        Dim count As Integer


        'If we're debugging in the IDE we want to see the error(s)...
        If EXE_Mode Then On Error Resume Next


        PrintLine(FileNum, "Unit System= " & CStr(ParameterData.UnitSystem))

        'Store all preferred units as a set of integers
        Print(FileNum, "Preferred Units= ")
        ' A comma follows every entry except the last, giving "Preferred Units= u0,u1,...,u37".
        For count = 0 To 37
            Print(FileNum, ParameterData.PreferredUnits(count))
            If count < 37 Then Print(FileNum, ",")
        Next count
        ' Print does not end the line, so vbNewLine closes the comma list before the next key.
        Print(FileNum, vbNewLine)

        Call WriteUnitConfig(FileNum)

        ' The pressure is written as value, comma, units text on one line, for example
        ' "Atmospheric Pressure= 14.7,psia".
        PrintLine(FileNum, "Atmospheric Pressure= " & CStr(ParameterData.AtmosphericPressure) & "," &
                  ParameterData.AtmosphericPressureUnits)

    End Sub

#End Region 'WRITE_INI Procedures: Unit Preferences

#Region " READ_INI Procedures: Unit Preferences "

    ''' <summary>
    ''' Loads unit preferences from [Unit Preferences], starting from the defaults so any key the
    ''' section lacks keeps its default value. A SourceType of 1 becomes 0, meaning the INI file.
    ''' For other values the heading is first looked up with filenum still 0; if it is not found,
    ''' the INI file is tried and 0 is passed back to the caller.
    ''' </summary>
    Friend Function Read_INI_UnitPref(ByRef SourceType As Integer) As Boolean

        Dim LoadStatus As Long
        Dim filenum As Integer
        Dim errString As String = ""
        Dim errLocation As String = ""

        On Error GoTo Read_INI_UnitPref_Err

        If SourceType = 1 Then SourceType = 0

CheckSectionAgain:
        If SourceType = 0 Then
            errLocation = "Opening " & INI_FileName
            ' The defaults are loaded before the open, so a missing heading also leaves default
            ' units in place.
            LoadUnitPrefDefaults()
            filenum = FreeFile()
            FileOpen(filenum, INI_FileName, OpenMode.Input)
        End If

        LoadHeadingData(filenum, "[Unit Preferences]", LoadStatus, False)
        If LoadStatus = 0 Then
            If SourceType = 0 Then
                FileClose(filenum)
                Exit Function
            Else
                FileClose(filenum)
                SourceType = 0
                GoTo CheckSectionAgain
            End If
        End If

        ' UnitPrefRead is called with AllRequired False, so only a malformed preferred-units or
        ' atmospheric-pressure line leaves errLocation set and sends control to the handler.
        UnitPrefRead(AllRequired:=False, ErrLocation:=errLocation)
        If Len(errLocation) > 0 Then
            GoTo Read_INI_UnitPref_Err
        Else
            FileClose(filenum)
            Return True
        End If

Read_INI_UnitPref_Err:

        ' The warning appears only when the file is not at its end, but the defaults are reloaded
        ' in every case, discarding any values read part-way.
        If Not EOF(filenum) Then
            'Only notify user of error if we're reading from the INI file,
            'otherwise silently read default data...
            errString = "Error reading " & INI_FileName & " custom unit preferences. "
            errString &= AppName & " default unit preferences were used."
            If Len(errLocation) > 0 Then errString &= vbCrLf & errLocation
            Beep()
            MsgBox(Prompt:=errString, Buttons:=vbOKOnly + vbExclamation,
                   Title:=AFTAppName)
        End If

        'Force an update...
        LoadUnitPrefDefaults()

        'DONE.  Clean up.
        FileClose(filenum)
        Return False

    End Function

    ''' <summary>
    ''' Reads the unit-preference key lines into ParameterData. Each step's test, ((errLCV = 0) And
    ''' AllRequired) = 0, is true when the key was found or when AllRequired is 0. For a missing
    ''' key, True (-1) And -1 gives -1, so the test fails only when AllRequired is -1.
    ''' </summary>
    Friend Sub UnitPrefRead(ByVal AllRequired As Integer, ByRef ErrLocation As String)

        Dim inputString As String
        Dim errLCV As Long
        Dim startPos As Integer

        inputString = ""
        errLCV = 0
        ErrLocation = ""

        GetInputLine("Unit System", errLCV, inputString, ErrLocation)
        If ((errLCV = 0) And AllRequired) = 0 Then

            ' A missing unit-system key leaves ParameterData.UnitSystem as it was.
            If errLCV > 0 Then ParameterData.UnitSystem = CInteger(inputString)

            GetInputLine("Preferred Units", errLCV, inputString, ErrLocation)
            If ((errLCV = 0) And AllRequired) = 0 Then

                If errLCV > 0 Then

                    Dim count As Integer = 31
                    ErrLocation = "Preferred Units"
                    ' ErrLocation is preset to the key name so a GetStringArray failure reports
                    ' where it happened. A positive startPos is the failure signal and ends the
                    ' read with that location still set.
                    GetStringArray(inputString, 0, count, ParameterData.PreferredUnits, startPos, ErrLocation)
                    If startPos > 0 Then Exit Sub

                    'Now make sure the units we got back are valid...
                    For count = 0 To 37
                        ' Each of the 38 entries is checked with IsUnitsInFamily and, when
                        ' rejected, replaced by GetDefaultUnits for the current unit system; that
                        ' is why the unit system is read before this line.
                        If Not IsUnitsInFamily(count, ParameterData.PreferredUnits(count)) _
                                    Then ParameterData.PreferredUnits(count) = GetDefaultUnits(count, ParameterData.UnitSystem)
                    Next count

                End If

                'Read physical units for this state.
                Call ReadUnitConfig(ErrLocation)

                'Get atmospheric pressure.
                GetInputLine("Atmospheric Pressure", errLCV, inputString, ErrLocation)
                If ((errLCV = 0) And AllRequired) = 0 Then

                    If errLCV > 0 Then
                        ErrLocation = "Atmospheric Pressure"
                        ' PAtmPSIA is derived rather than stored: each time the pressure is
                        ' loaded, it is converted to psia with ConvertPressure.
                        SplitValueAndUnits(inputString, ParameterData.AtmosphericPressure,
                                           ParameterData.AtmosphericPressureUnits, ErrLocation)
                        If Len(ErrLocation) > 0 Then Exit Sub
                        'Set PATMPSIA - not saved in file, and subject to unit prefs.
                        ParameterData.PAtmPSIA = ConvertPressure(ParameterData.AtmosphericPressure,
                                                                 ParameterData.AtmosphericPressureUnits,
                                                                 "psia")
                    Else
                        ' Without the key, the derived value falls back to 14.7 psia, standard
                        ' atmospheric pressure, while the stored pressure and units keep their
                        ' previous values.
                        ParameterData.PAtmPSIA = 14.7
                    End If

                    ' Bitwise Not on the Integer again keeps ErrLocation only when AllRequired is
                    ' -1.
                    If Not AllRequired Then ErrLocation = ""
                End If

            End If
        End If

    End Sub

#End Region 'READ_INI Procedures: Unit Preferences

#Region " Read Application Init Files "

    ''' <summary>
    ''' Reads the recent-file list and the printer font from the INI file at startup. The
    ''' open-and-close at the top has no error handler, so a missing INI file raises to the caller
    ''' before either section is read.
    ''' </summary>
    Friend Sub ReadApplicationInitializationFile()

        Dim fileNum As Integer

        fileNum = FreeFile()
        FileOpen(fileNum, INI_FileName, OpenMode.Input)
        FileClose(fileNum)


        Read_INI_LastFiles()
        Read_INI_PrinterFont()

        FileClose(fileNum)

    End Sub

    ''' <summary>
    ''' Loads LastFile from the [Last Files] section, restores the last working directory, then
    ''' rebuilds the recent-file menu. Entries must appear as "1=...", "2=..." in order: each slot
    ''' compares only the line's first character with its own number. A line that does not match
    ''' leaves that slot empty, and later slots still compare the same line.
    ''' </summary>
    Friend Sub Read_INI_LastFiles()

        'Reads the list of last files.

        Dim fileNum As Integer
        Dim inputText As String
        Dim count As Integer

        fileNum = FreeFile()
        FileOpen(fileNum, INI_FileName, OpenMode.Input)

        'Find the last files section...
        inputText = ""
        ' Do Until tests before reading, so the loop stops right after reading the heading, or at
        ' end of file.
        Do Until inputText = "[Last Files]" Or EOF(fileNum)
            inputText = LineInput(fileNum)
        Loop

        'Clear the list...
        For count = 0 To LastFile.Count - 1
            ' The list is cleared even when the section is missing, so an INI file without [Last
            ' Files] gives an empty menu.
            LastFile(count) = ""
        Next count

        If Not EOF(fileNum) Then
            inputText = LineInput(fileNum)
            inputText = Trim(inputText)
            For count = 0 To LastFile.Count - 1
                If Left(inputText, 1) = (count + 1).ToString Then
                    ' Two characters, the digit and "=", are dropped: "2=C:\Work\pump.cpv" leaves
                    ' "C:\Work\pump.cpv". Only single-digit slot numbers can match, because only
                    ' one character is compared.
                    inputText = Right(inputText, inputText.Length - 2)
                    LastFile(count) = inputText
                    inputText = LineInput(fileNum)
                    inputText = Trim(inputText)
                End If
            Next count

            'Restore the last working directory...
            If Left(inputText, 14) = "LastWorkingDir" Then
                inputText = Trim(CStr(RightX(inputText, 15)))
                ' The saved directory becomes the process's current directory only if it still
                ' exists; otherwise the user is told and the current directory is left as it is.
                If Directory.Exists(inputText) Then
                    Environment.CurrentDirectory = inputText
                Else
                    MsgBox("Could not find last working directory: " & inputText, MsgBoxStyle.Exclamation, AFTAppName)
                End If
            End If
        End If

        FileClose(fileNum)
        Update_LastFileOnMenus()

    End Sub

    ''' <summary>
    ''' Rebuilds the recent-file menu from LastFile after compacting the list: an empty or
    ''' no-longer-existing entry is removed by shifting the later entries forward and blanking the
    ''' last slot. Each remaining entry gets the caption "&amp;n - name (full path)", where the
    ''' ampersand makes n the menu item's access key.
    ''' </summary>
    Friend Sub Update_LastFileOnMenus()

        Dim ndx As Integer
        Dim lastNdx As Integer
        Dim shiftNdx As Integer
        Dim slashPos As Integer

        'If we're debugging in the IDE we want to see the error(s)...
        If EXE_Mode Then On Error Resume Next

        My.Computer.FileSystem.GetDriveInfo(GetDrive(Environment.CurrentDirectory))

        ndx = 0
        lastNdx = LastFile.Count - 1
        Do While ndx <= lastNdx
            ' ndx is not advanced after a removal, because the next entry has moved into the same
            ' slot; lastNdx shrinks instead so the loop still ends.
            If Len(LastFile(ndx)) = 0 OrElse Not FileExists(LastFile(ndx)) Then
                'Remove this entry and shift the rest down...
                For shiftNdx = ndx To lastNdx - 1
                    LastFile(shiftNdx) = LastFile(shiftNdx + 1)
                Next shiftNdx
                LastFile(lastNdx) = ""
                lastNdx -= 1
            Else
                'Find the start of the file name...
                slashPos = Len(LastFile(ndx))
                ' The backward scan stops at the last "\" or "/", so either separator splits the
                ' name from the path.
                Do Until slashPos = 0 OrElse Mid(LastFile(ndx), slashPos, 1) = "\" OrElse Mid(LastFile(ndx), slashPos, 1) = "/"
                    slashPos -= 1
                Loop
                If slashPos > 0 Then
                    ' For "C:\Work\pump.cpv" at index 0 the separator is at position 8, and the
                    ' caption becomes "&1 - pump.cpv (C:\Work\pump.cpv)".
                    MainForm(ndx) = "&" & (ndx + 1).ToString & " - " &
                        Right(LastFile(ndx), LastFile(ndx).Length - slashPos) & " (" & LastFile(ndx) & ")"
                    MainForm.ShowRecentFile(ndx)
                    ndx += 1
                End If
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Rewrites the [Last Files] section of the INI file with one "n=path" line per non-empty
    ''' LastFile entry, numbered by slot, followed by LastWorkingDir set to the current directory;
    ''' this is the layout Read_INI_LastFiles reads.
    ''' </summary>
    Friend Sub Write_INI_LastFiles()

        'Rewrites the list of last files.

        Dim tempFileName As String
        Dim infileNum As Integer
        Dim outfileNum As Integer
        Dim lineText As String
        Dim errString As String
        Dim count As Integer

        On Error GoTo Write_INI_LastFilesErr

        tempFileName = BuildFilePath("fthmtemp.fil", APP_DATA_DIR, 0)
        outfileNum = FreeFile()
        FileOpen(outfileNum, tempFileName, OpenMode.Output)

        infileNum = FreeFile()
        FileOpen(infileNum, INI_FileName, OpenMode.Input)

        'Copy all data not associated with this section...
        lineText = ""
        Do
            If lineText = "[Last Files]" Or EOF(infileNum) Then Exit Do
            lineText = LineInput(infileNum)
            lineText = Trim$(lineText)
            PrintLine(outfileNum, lineText)
        Loop

        'Add the heading if we hit end of file...
        If EOF(infileNum) Then PrintLine(outfileNum, "[Last Files]")

        'Rewrite last files...
        For count = 0 To LastFile.Count - 1
            If LastFile(count).Length > 0 Then
                PrintLine(outfileNum, (count + 1).ToString & "=" & LastFile(count))
            End If
        Next count
        ' CurDir returns the process's current directory, which Read_INI_LastFiles restores at the
        ' next start.
        PrintLine(outfileNum, "LastWorkingDir=" & Trim(CurDir()))
        ' The blank line ends the section before the copied remainder of the file.
        PrintLine(outfileNum)

        'Skip over the section we're updating in the original file...
        lineText = ""
        Do
            If Left(lineText, 1) = "[" Or EOF(infileNum) Then Exit Do
            lineText = LineInput(infileNum)
        Loop

        'Now concat the remainder of the file...
        If Not EOF(infileNum) Then
            PrintLine(outfileNum, lineText)

            lineText = ""
            Do While Not EOF(infileNum)
                lineText = LineInput(infileNum)
                lineText = Trim$(lineText)
                PrintLine(outfileNum, lineText)
            Loop
        End If

        'File is complete.  Clean and make sure.
        FileClose(outfileNum)
        FileClose(infileNum)

        'Copy the temp file over, now...
        FileCopy(tempFileName, INI_FileName)
        Kill(tempFileName)

        Exit Sub

Write_INI_LastFilesErr:

        FileClose(infileNum)

        ' A missing INI file is created empty and the failed open is retried, so the section
        ' becomes the new file's content.
        If Err.Number = 53 Then
            '.INI file doesn't exist.  Create it and resume.
            FileOpen(infileNum, INI_FileName, OpenMode.Output)
            FileClose(infileNum)
            Resume
        End If

        errString = ("Error updating initialization file. User " &
                     "updates not made.")
        MsgBox(Prompt:=errString, Buttons:=vbOKOnly + vbInformation,
               Title:=AFTAppName)

        'Clean up and delete temp file if it exists...
        FileClose(outfileNum)
        FileClose(infileNum)
        ' Err is cleared and errors are ignored so the temporary-file cleanup cannot raise inside
        ' the handler; the file is deleted only if it was created.
        Err.Number = 0
        On Error Resume Next
        If FileExists(tempFileName) Then Kill(tempFileName)

    End Sub

    ''' <summary>
    ''' Persists the INI state saved at shutdown, which here is the recent-file list; Quit calls it
    ''' before releasing the application objects.
    ''' </summary>
    Friend Sub Update_INI_Data()

        'If we're debugging in the IDE we want to see the error(s)...
        If EXE_Mode Then On Error Resume Next

        Write_INI_LastFiles()

    End Sub

#End Region  'Read Application Init Files

#Region " CLOSE SUBROUTINES "

    ''' <summary>
    ''' Shows a warning that names errLocation and says defaults are used; OpenBuildFile calls it
    ''' for each project section that fails.
    ''' </summary>
    Friend Sub DispErrMsg(ByVal errLocation As String)

        'Display a standard error message to the user and assume defaults.
        Beep()
        MsgBox(Prompt:=("An error occurred reading file into " & AFTAppName & "." & vbCrLf & errLocation & "." & vbCrLf & "Using " & AppName & " defaults."),
               Buttons:=vbOKOnly + vbExclamation,
               Title:=AFTAppName)

    End Sub

    ''' <summary>
    ''' Rewrites the [Output Preferences] section of the INI file with SaveOutputPrefs, using the
    ''' same copy-through-a-temporary-file steps as the other INI writers.
    ''' </summary>
    Friend Sub Write_INI_OutputPref()

        Dim tempFileName As String
        Dim infileNum As Integer
        Dim outfileNum As Integer
        Dim lineText As String
        Dim errString As String

        On Error GoTo Write_INI_OutputPrefErr

        tempFileName = BuildFilePath("fthmtemp.fil", APP_DATA_DIR, 0)
        outfileNum = FreeFile()
        FileOpen(outfileNum, tempFileName, OpenMode.Output)

        infileNum = FreeFile()
        FileOpen(infileNum, INI_FileName, OpenMode.Input)

        'Copy all data not associated with Output Preferences...
        lineText = ""
        Do
            If lineText = "[Output Preferences]" Or EOF(infileNum) Then Exit Do
            lineText = LineInput(infileNum)
            lineText = Trim$(lineText)
            PrintLine(outfileNum, lineText)
        Loop

        'Add the heading if we hit end of file...
        If EOF(infileNum) Then PrintLine(outfileNum, "[Output Preferences]")

        'Rewrite output prefs...
        SaveOutputPrefs(outfileNum)

        'Skip over the section we're updating in the original file...
        lineText = ""
        Do
            If Left(lineText, 1) = "[" Or EOF(infileNum) Then Exit Do
            lineText = LineInput(infileNum)
        Loop

        'Now concat the remainder of the file...
        If Not EOF(infileNum) Then
            PrintLine(outfileNum, lineText)

            lineText = ""
            Do While Not EOF(infileNum)
                lineText = LineInput(infileNum)
                lineText = Trim$(lineText)
                PrintLine(outfileNum, lineText)
            Loop
        End If

        'Make sure we get a blank line...
        PrintLine(outfileNum)

        'File is complete.  Clean and make sure.
        FileClose(outfileNum)
        FileClose(infileNum)

        'Copy the temp file over, now...
        FileCopy(tempFileName, INI_FileName)
        Kill(tempFileName)

        Exit Sub

Write_INI_OutputPrefErr:

        FileClose(infileNum)

        ' As in the other writers, a missing INI file is created empty and the failed open is
        ' retried.
        If Err.Number = 53 Then
            '.INI file doesn't exist.  Create it and resume.
            FileOpen(infileNum, INI_FileName, OpenMode.Output)
            FileClose(infileNum)
            Resume
        End If

        errString = ("Error updating initialization file. User " &
                     "updates not made.")
        MsgBox(Prompt:=errString, Buttons:=vbOKOnly + vbInformation,
               Title:=AFTAppName)
        FileClose(outfileNum)
        FileClose(infileNum)
        Kill(tempFileName)

    End Sub

    ''' <summary>
    ''' Writes the output-preference key lines to an open file, for both the project file and the
    ''' INI file. Property Order and Property Units are written from slot 1 of the 1-based
    ''' ShownParameters array as two parallel comma lists; two shown parameters 3/psia and 7/K give
    ''' "Property Order= 3,7" and "Property Units= psia,K".
    ''' </summary>
    Friend Sub SaveOutputPrefs(ByVal fileNum As Integer)

        'If we're debugging in the IDE we want to see the error(s)...
        If EXE_Mode Then On Error Resume Next

        'Property order and units.
        Print(fileNum, "Property Order= ")
        For chCount As Integer = 1 To OutputData.ShownParameters.Length - 1
            If chCount > 1 Then Print(fileNum, ",")
            ' Str adds a leading space before non-negative numbers; Trim removes it so no space
            ' follows the commas.
            Print(fileNum, Trim(Str(OutputData.ShownParameters(chCount).PropertyIndex)))
        Next chCount
        Print(fileNum, vbCrLf)

        Print(fileNum, "Property Units= ")
        For chCount As Integer = 1 To OutputData.ShownParameters.Length - 1
            If chCount > 1 Then Print(fileNum, ",")
            ' A blank unit is written as EMPTY_VALUE rather than nothing, so both lists keep one
            ' field per parameter and OutputPrefRead can pair them by position.
            If String.IsNullOrWhiteSpace(OutputData.ShownParameters(chCount).Units) Then
                Print(fileNum, EMPTY_VALUE)
            Else
                Print(fileNum, OutputData.ShownParameters(chCount).Units)
            End If
        Next chCount
        Print(fileNum, vbCrLf)

        'Other switches.
        With OutputData
            PrintLine(fileNum, "Digits= " & CStr(.Digits))
            PrintLine(fileNum, "Use Exponential= " & CStr(.Exponential))
            PrintLine(fileNum, "Column Alignment= " & CStr(.DecAlign))
            PrintLine(fileNum, "Magnitude Limit= " & CStr(.Limit))
            ' The two-element settings are written as "a,b", the exact two-field form
            ' OutputPrefRead requires.
            PrintLine(fileNum, "Use Short Names= " & CStr(.ShortNames(0)) & "," & CStr(.ShortNames(1)))
            PrintLine(fileNum, "Wrap Headers= " & CStr(.WrapHeaders(0)) & "," & CStr(.WrapHeaders(1)))
            PrintLine(fileNum, "Row Col Order= " & CStr(.RowColOrder(0)) & "," & CStr(.RowColOrder(1)))
        End With

    End Sub

    ''' <summary>
    ''' Ends the session. Normally it asks CancelAction first and returns False if the quit is
    ''' cancelled; otherwise it saves the INI data, removes the user from the usage log when logging
    ''' is on, and releases the application objects. With checkIsAtStartup True it skips all of that
    ''' and makes only the first call that ClearAppObjects makes, then returns True.
    ''' </summary>
    Friend Function Quit(Optional ByVal checkIsAtStartup As Boolean = False,
                         Optional ByVal showMsgBox As Boolean = True) As Boolean

        'If we're debugging in the IDE we want to see the error(s)...
        If EXE_Mode Then On Error Resume Next

        If checkIsAtStartup = False Then

            ' CancelAction returning True means the user chose not to quit, so nothing is saved or
            ' released.
            If CancelAction(showMsgBox) Then Return False

            Cursor.Current = Cursors.WaitCursor

            'Update all data...
            Update_INI_Data()

            'Remove the user from the system log...
            If LogUsersToFile = True Then RemoveCurrentUser(logfileTypeEnum.logfileApp)


        End If

        If Not checkIsAtStartup Then
            ClearAppObjects()
        Else
            EndCrypKey()
        End If

        'Done.
        Return True

    End Function

#End Region 'QUIT and Clean Up

#Region "  READ_INI CONTROLS   "

#Region "  Read INI Procedures  "

    ''' <summary>
    ''' Reads the [INI Controls] keys EXE_Mode and LogUsersToFile into their globals. A missing key
    ''' leaves its global unchanged, and any conversion error jumps straight to the end of the
    ''' procedure, skipping the keys after it.
    ''' </summary>
    Friend Sub INIControlsRead(ByVal allRequired As Integer, ByRef errLocation As String)

        Dim errLCV As Long
        Dim inputString As String

        On Error GoTo Read_INI_Control_Err

        errLCV = 0
        inputString = ""
        errLocation = ""

        GetInputLine("EXE_Mode", errLCV, inputString, errLocation)
        ' Val reads only a leading number, so any value whose leading number is 0 or absent turns
        ' EXE_Mode off.
        If errLCV > 0 Then EXE_Mode = Val(inputString) <> 0

        GetInputLine("LogUsersToFile", errLCV, inputString, errLocation)
        ' CBool accepts "True", "False" and numbers; other text raises and lands on the handler
        ' label.
        If errLCV > 0 Then LogUsersToFile = CBool(inputString)

Read_INI_Control_Err:

    End Sub

    ''' <summary>
    ''' Loads the [INI Controls] section, applying defaults first so any key the section lacks keeps
    ''' its default. If the open fails or the heading is missing, control falls into the handler,
    ''' which loads the defaults and warns only when the file is not at its end.
    ''' </summary>
    Friend Sub Read_INI_INIControls()

        Dim filenum As Integer
        Dim curLine As Long
        Dim errString As String
        Dim msgText As String
        Dim allRequired As Boolean

        On Error GoTo Read_INI_Control_Err


        errString = "Opening " & INI_FileName
        filenum = FreeFile()
        FileOpen(filenum, INI_FileName, OpenMode.Input)
        LoadHeadingData(filenum, "[INI Controls]", curLine, False)
        ' A nonzero curLine means the heading was found; only then are the keys read and the
        ' procedure left early.
        If curLine <> 0 Then
            allRequired = False
            LoadINIControlDefaults()
            INIControlsRead(allRequired, errString)
            FileClose(filenum)
            Exit Sub
        End If

Read_INI_Control_Err:

        'Set defaults...
        LoadINIControlDefaults()

        If Not EOF(filenum) Then
            msgText = ("Error reading " & INI_FileName & " [INI Controls] section.")
            msgText &= AppName & " default parameters were used."
            If errString.Length > 0 Then msgText &= vbCrLf & errString
            Beep()
            MsgBox(Prompt:=msgText, Buttons:=vbOKOnly + vbExclamation,
                   Title:=AFTAppName)
        End If

        FileClose(filenum)

    End Sub

#End Region  ' Read INI Procedures

#End Region  'READ_INI CONTROLS

#Region " QUIT SUBROUTINES "

    ''' <summary>
    ''' Releases the licensing and global objects at shutdown. A USB-key logout happens once when
    ''' the application's protection mode, or any of the listed module protection modes, is the USB
    ''' key; the ElseIf chain keeps it from running twice.
    ''' </summary>
    Friend Sub ClearAppObjects()

        'Closes the CrypKey dll, HASP key, the Elan License database,
        'and erases variables that were initialized at startup.

        EndCrypKey()
        elMod.elEnd()

        If ProtectionMode = protectmodeEnum.protectmodeUSBKey Then
            LogOutFromUSBKey()
        ElseIf (ProtectionModeGSC = protectmodeEnum.protectmodeUSBKey Or ProtectionModeSSL = protectmodeEnum.protectmodeUSBKey Or
                ProtectionModeXTS = protectmodeEnum.protectmodeUSBKey Or ProtectionModeAPS = protectmodeEnum.protectmodeUSBKey Or
            ProtectionModeANS = protectmodeEnum.protectmodeUSBKey) Then
            LogOutFromUSBKey()
        ElseIf TorneviaProtectionMode = protectmodeEnum.protectmodeUSBKey Then
            LogOutFromUSBKey()
        End If

        'Unload aft objects...
        PropOutputParams = Nothing
        UnitFamily = Nothing
        PathObj = Nothing

    End Sub

#End Region 'Quit Procedures

#Region "Control AFT"

    ''' <summary>
    ''' Returns the application folder without a trailing separator. In non-EXE mode that is the
    ''' base directory of the application domain; otherwise it is the InstallFolder registry value
    ''' under the application's key, with surrounding quotes and trailing backslashes removed.
    ''' </summary>
    Friend Function FindAppDir(ByVal appName As String) As String

        'Try to find the location of the application directory.
        Dim registryPath As String
        Dim registrySubKeyName As String
        Dim appDir As String

        If Not EXE_Mode Then
            'Strip off the trailing separator...
            Dim BaseFolder As String = AppDomain.CurrentDomain.BaseDirectory
            ' BaseDirectory ends with a separator, so dropping the last character turns "C:\App\"
            ' into "C:\App".
            Return BaseFolder.Substring(0, BaseFolder.Length - 1)
        End If

        registrySubKeyName = "InstallFolder"

        ' A 32-bit process on 64-bit Windows is subject to registry redirection, so the key is
        ' read through the WOW6432Node path explicitly.
        If Environment.Is64BitOperatingSystem And Not Environment.Is64BitProcess Then
            'We are in a 64-bit system, but Tornevia is running in 32-bit mode...
            registryPath = "HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\BrimeRia\" + appName
        Else
            'Tornevia has been installed in either a 32-bit system, or in x64 mode.
            registryPath = "HKEY_LOCAL_MACHINE\SOFTWARE\BrimeRia\" + appName
        End If
        appDir = CStr(Registry.GetValue(registryPath, registrySubKeyName, Nothing))
        If appDir IsNot Nothing Then
            ' Chr(34) is the double quote: a stored value of "C:\App\" wrapped in quotes becomes
            ' C:\App after both trims; the trimming runs only when a value came back.
            appDir = appDir.Trim(New Char() {Chr(34)})
            appDir = appDir.TrimEnd(New Char() {"\"c})
        End If

        Return appDir

    End Function

    ''' <summary>
    ''' Creates path objects for the INI file and three further locations, then, if the control file
    ''' is found, reads its control flags and its search-path overrides for those locations. When an
    ''' ordinary path object's search path cannot be resolved, the user is told and the process
    ''' ends.
    ''' </summary>
    Friend Sub SetupGlobalPaths()

        'Set up global file path objects.  These objects will contain
        'file path information for proper access to .INI, .AFT, and other
        'typed files throughout the application.

        Dim filenum As Integer
        Dim textLine As String
        Dim controlPath As String
        Dim retVal As Integer
        Dim errString As String
        Dim dataLoad As Long
        Dim lineNum As Long
        Dim count As Integer
        Dim RegistryBasedPath As String

        'Create the path objects...
        ReDim PathObj(7)

        ' PathObj is sized 0 to 7, but only slots 1, 4, 6 and 7 are filled; the search-path loop
        ' skips the empty slots.
        PathObj(1) = New CPathObj
        PathObj(1).SetUpPathObj("INIFilePath",
                                "CPView" & CStr(AppVer(0)) & ".ini",
                                BuildFilePath("", 8, 0))


        'Set up AFT Tornevia Data path.
        RegistryBasedPath = "C:\AFT Products"
        PathObj(4) = New CPathObj
        PathObj(4).SetUpPathObj("TorneviaDataPath",
                                "CP0.DTR",
                                RegistryBasedPath & "\Tornevia Data")

        'Set up CrypKey file location.
        PathObj(6) = New CPathObj
        PathObj(6).SetUpPathObj("CrypKeyPath",
                                "aft_ck.lic",
                                RegistryBasedPath & "\CrypKey")

        'Set up Client Usage Log location...available to everyone...
        PathObj(7) = New CPathObj
        PathObj(7).SetUpPathObj("UsageLogPath",
                                EMPTY_VALUE,
                                My.Application.Info.DirectoryPath & "\Logs")

        '-----------------------------------------------------------------
        ' READ CONTROL.AFT TO FIND PATH CONDITIONS AND FILE PATH LOCATIONS
        '-----------------------------------------------------------------
        filenum = FreeFile()
        ' The control file is looked for in one BuildFilePath directory and then the other; when
        ' neither has it, no control flags or search paths are changed.
        controlPath = BuildFilePath("Control.aft", 8, 0)
        'If that doesn't exist, look for the control file in the other search path.
        If Not FileExists(controlPath) Then
            controlPath = BuildFilePath("Control.aft", 1, 0)
        End If
        If FileExists(controlPath) = True Then
            FileOpen(filenum, controlPath, OpenMode.Input)

            '------------------- [CONTROL FLAGS] -----------------------------------------
            'Get control flags.
            textLine = ""
            errString = ""
            lineNum = 0
            dataLoad = 0
            ' A dataLoad above 0 means the heading was found; each flag falls back to its default
            ' when its key is missing.
            LoadHeadingData(filenum, "[CONTROL FLAGS]", dataLoad, False)
            If dataLoad > 0 Then

                'Get protection type.
                GetInputLine("ProtectionType", lineNum, textLine, errString)
                If lineNum > 0 Then
                    ProtectionCheckType = CInteger(textLine)
                Else
                    ProtectionCheckType = protectmodeEnum.protectmodeNoProtection
                End If

                'Get debug tokens variable.
                GetInputLine("DebugTokens", lineNum, textLine, errString)
                If lineNum > 0 Then
                    DebugTokens = CBoolean(textLine)
                Else
                    DebugTokens = False
                End If

                'Get the time when USB key idles out and is logged off in case of network USB...
                GetInputLine("USBIdleTime", lineNum, textLine, errString)
                If lineNum > 0 Then
                    USBNetworkIdleTimeMin = CLong(textLine, False)
                Else
                    'Default to 12 hours if this variable is not set...
                    USBNetworkIdleTimeMin = 12 * 60
                End If
            End If
            'Get search paths.
            retVal = 0
            LoadHeadingData(filenum, "[SEARCH PATHS]", dataLoad, False)
            If dataLoad > 0 Then
                ' Each existing path object reads the key named by its FileKeyWord; a missing key
                ' leaves that object's path as set above.
                For count = 0 To 7
                    If Not PathObj(count) Is Nothing Then

                        'Read the key for this path object.
                        GetInputLine(PathObj(count).FileKeyWord, lineNum, textLine, errString)
                        If lineNum > 0 Then
                            With PathObj(count)
                                Dim shouldCheckForFile As Boolean = True
                                .FullPathString = Trim(textLine)
                                ' Slots 6 and 7 are resolved with True as the second argument and
                                ' their result is not checked; every other slot must resolve, or
                                ' the process exits.
                                If (count = 6) OrElse (count = 7) Then
                                    retVal = .FindPathToFile(cFileTypes.cBinaryFileType, True)
                                    shouldCheckForFile = False
                                Else
                                    retVal = .FindPathToFile(cFileTypes.cBinaryFileType, False)
                                End If
                                If shouldCheckForFile AndAlso retVal = -1 Then
                                    Beep()
                                    errString = ("Could not find " & .FileNameAndPath & ".")
                                    errString &= vbNewLine & vbNewLine & "Make sure you have a valid directory set in your control.aft file."
                                    MsgBox(Prompt:=errString, Buttons:=MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Title:=AFTAppName)
                                    Environment.Exit(0)
                                End If
                            End With
                        End If
                    End If
                Next count
            End If

            FileClose(filenum)
            ' Usage logging is turned on only when DemoType is 0, and only when a control file was
            ' found, since this assignment sits inside that branch.
            If DemoType = 0 Then LogUsersToFile = True Else LogUsersToFile = False

        End If

    End Sub

    ''' <summary>
    ''' Writes one path object's keyword and full path into the [SEARCH PATHS] section of the
    ''' control file, first creating an empty control file in the application directory when none
    ''' exists. WritePrivateProfileString returns 0 on failure, which triggers the write-protection
    ''' message.
    ''' </summary>
    Friend Sub UpdateControlAFT(ByVal UpdateParameter As Integer)

        Dim filenum As Integer
        Dim controlPath As String
        Dim retVal As Long

        On Error GoTo UpdateControlAFTErr

        'Open the control file...
        filenum = FreeFile()
        ' The data directory is tried first and the application directory is the fallback.
        controlPath = BuildFilePath("Control.aft", APP_DATA_DIR, 0)
        'If that doesn't exist, look in the other search path.
        If Not FileExists(controlPath) Then
            controlPath = BuildFilePath("Control.aft", APP_DIR, 0)
        End If

        'File doesn't exist...create it...
        If Not FileExists(controlPath) Then
            controlPath = BuildFilePath("Control.aft", APP_DIR, 0)
            FileOpen(filenum, controlPath, OpenMode.Output)
            FileClose(filenum)
        End If

        With PathObj(UpdateParameter)
            ' The section name is passed without brackets, as the Windows profile API expects; the
            ' API adds the section or key when it is missing.
            retVal = WritePrivateProfileString("SEARCH PATHS", .FileKeyWord, .FullPathString, controlPath)
        End With

        If retVal = 0 Then
            MsgBox("Updating CONTROL.AFT failed - this is typically caused by a write protected file.", MsgBoxStyle.Exclamation, AFTAppName)
        End If

        Exit Sub

UpdateControlAFTErr:

        MsgBox("Updating CONTROL.AFT failed - this is typically caused by a write protected file. Please contact your network administrator.", MsgBoxStyle.Exclamation, AFTAppName)


    End Sub

#End Region 'Control AFT

#Region "  INI Procedures"

    ''' <summary>
    ''' Loads the project at ProjectPathName. It rejects demo option 1, missing files and files
    ''' whose first line is not the expected title, checks the version, then reads the input, output
    ''' and unit preference sections in turn. A failed input section resets to a new project and
    ''' sets ErrorFlag; failed output or unit sections fall back to defaults and loading continues.
    ''' </summary>
    Friend Sub OpenBuildFile(ByRef ErrorFlag As Boolean)

        'If we're debugging in the IDE we want to see the error(s)...
        If EXE_Mode Then On Error GoTo BuildFileOpenErr

        If DemoType = 1 Then
            Cursor.Current = Cursors.Default
            Dim errString As String = "Cannot open input files with Demo Option 1."
            Beep()
            ShowMessage(errString, 64, -1)
            ErrorFlag = True
            Exit Sub
        End If
        Dim filenum As Integer

        Dim errLocation As String = "Opening File"

        filenum = FreeFile()
        If Not FileExists(ProjectPathName) Then
            'Can't find this file...
            Cursor.Current = Cursors.Default
            Beep()
            MsgBox(Prompt:=("The following file does not exist:" & vbCrLf & vbCrLf & ProjectPathName),
                   Buttons:=vbOKOnly + vbInformation, Title:=AFTAppName)
            ErrorFlag = True
            Exit Sub
        End If
        FileOpen(filenum, ProjectPathName, OpenMode.Input)

        'Check AFT version...
        errLocation = "Checking " & AppName & " Version"
        ' The first line is trimmed and upper-cased before the 27-character prefix test, so the
        ' title check ignores case.
        Dim buildNumString As String = LineInput(filenum)
        buildNumString = Trim(buildNumString)
        buildNumString = UCase(buildNumString)
        If Left(buildNumString, 27) <> "AFT TORNEVIA VIEWER VERSION" Then
            Cursor.Current = Cursors.Default
            Beep()
            MsgBox(Prompt:=("Input file is not an " & AFTAppName & " input file."),
                   Buttons:=vbOKOnly + vbInformation, Title:=AFTAppName)
            FileClose(filenum)
            ErrorFlag = True
            Exit Sub
        End If

        ' InStrRev gives the 1-based start of "VERSION"; adding 7 and using the result as a
        ' 0-based index skips the word and the space after it. If "VERSION" starts at position 21,
        ' Substring starts at index 28, the character after the space, and takes AppVer.Length
        ' characters; Val then reads the leading number.
        Dim CurrentVersion As Double = Val(buildNumString.Substring(InStrRev(buildNumString, "VERSION") + 7, AppVer.Length))
        Dim thisVersion As Integer = Val(AppVer)

        ' An older file is refused outright; a newer one can be opened once the user confirms.
        If CurrentVersion < thisVersion Then
            Cursor.Current = Cursors.Default
            Beep()
            MsgBox(Prompt:=("Cannot open " & AFTAppName & " Version " & CurrentVersion & " input file."),
                   Buttons:=vbOKOnly + vbInformation, Title:=AFTAppName)
            FileClose(filenum)
            ErrorFlag = True
            Exit Sub
        ElseIf CurrentVersion > thisVersion Then
            Cursor.Current = Cursors.Default
            Beep()
            Dim response As MsgBoxResult = MsgBox(Prompt:=("The file you have selected is from a later version of " & AppName & " than that which you are currently running." &
                              " The file format may not be compatible with your version. Do you want to try to open the file anyway?"),
                       Buttons:=MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question,
                       Title:=AFTAppName)
            ' Only a No or Cancel answer stops the load; any other button continues.
            If response = MsgBoxResult.No OrElse response = MsgBoxResult.Cancel Then
                FileClose(filenum)
                ErrorFlag = True
                Exit Sub
            End If
        End If

        Dim sectionName As String
        Dim currentLine As Long

        Dim useDefaults As Boolean = False

        'Clear the input properties before reading project data...
        ClearInputProps(True)

        'Input preferences.
        errLocation = "Reading Input Values"
        sectionName = "[INPUT PREFERENCES]"
        currentLine = 0
        ' currentLine above 0 means the heading was found; the same test is used for all three
        ' sections.
        LoadHeadingData(filenum, sectionName, currentLine, False)
        If currentLine > 0 Then
            ' useDefaults is False, so each reader is called with AllRequired 0 and missing keys
            ' are tolerated.
            InputPrefRead(AllRequired:=useDefaults, ErrLocation:=errLocation)
        Else
            errLocation = "Can't find " & sectionName & " heading"
        End If
        ' Only the input section is fatal: its error shows DispErrMsg and then, through
        ' BuildFileOpenErr, a second message before the project is reset.
        If Len(errLocation) > 0 Then
            DispErrMsg(errLocation)
            GoTo BuildFileOpenErr
        End If

        'Output Preferences.
        errLocation = "Reading Output Preferences"
        sectionName = "[Output Preferences]"
        LoadHeadingData(filenum, sectionName, currentLine, False)
        If currentLine > 0 Then
            OutputPrefRead(AllRequired:=useDefaults, ErrLocation:=errLocation)
        Else
            errLocation = "Can't find " & sectionName & " heading"
        End If
        If Len(errLocation) > 0 Then
            'Let the user know we used defaults, and load default output data.
            DispErrMsg(errLocation)
            OutputMod.LoadOutputPrefDefaults()
        End If

        'Unit Preferences (error checked at time of entry).
        errLocation = "Reading Unit Preferences"
        sectionName = "[Unit Preferences]"
        LoadHeadingData(filenum, sectionName, currentLine, False)
        If currentLine > 0 Then
            UnitPrefRead(AllRequired:=useDefaults, ErrLocation:=errLocation)
        Else
            errLocation = "Can't find " & sectionName & " heading"
        End If
        If Len(errLocation) > 0 Then
            'Let the user know we used defaults, and load default unit data.
            DispErrMsg(errLocation)
            CompData.LoadUnitPrefDefaults()
        End If

        'Done.  Clean up.
        SetWindowCaption()
        SetInputControls()


        FileClose(filenum)
        ' The opened path moves to the front of the recent-file list, which is then redrawn and
        ' saved, and the project is marked saved because it matches the file on disk.
        Update_INI_LastFiles()
        Update_LastFileOnMenus()
        Write_INI_LastFiles()
        ModelSavedFlag = True

        Exit Sub


BuildFileOpenErr:

        ' The handler resets to a fresh project so no partly loaded data remains, and reports the
        ' failure through ErrorFlag.
        Cursor.Current = Cursors.Default
        Beep()
        MsgBox(Prompt:=("An error occurred reading file into " & AFTAppName & "." & vbCrLf & errLocation),
               Buttons:=vbOKOnly + vbExclamation, Title:=Nothing)

        'Clear data and default.
        CompData.InitializeProjectObjects()
        NewProject()

        FileClose(filenum)
        ErrorFlag = True

    End Sub

    ''' <summary>
    ''' Reads "App Key Type" from the [PROTECTION TYPE] section of the INI file through the Windows
    ''' profile API, which returns the default "-1" when the key or file is missing. A negative
    ''' result is returned as -1 cast to the key-type enum.
    ''' </summary>
    Friend Function Get_INI_LastKeyType() As renveviaHASPKeyType

        Dim value As Integer
        Dim valueString As New System.Text.StringBuilder(128)
        Dim keyHeading As String = "PROTECTION TYPE"
        Dim keyControl As String = "App Key Type"
        Dim InitialValue As String = "-1"

        'Get the key type.
        GetPrivateProfileString(keyHeading, keyControl, InitialValue, valueString,
                                valueString.Capacity, INI_FileName)
        ' The 128-character StringBuilder capacity limits how much of the value is read.
        value = CInt(valueString.ToString)

        'Return correct value...
        If value > -1 Then
            Return CType(value, renveviaHASPKeyType)
        Else
            'Default value...
            Return CType(-1, renveviaHASPKeyType)
        End If


    End Function

    ''' <summary>
    ''' Reads the last protection mode recorded for one checked module from [PROTECTION TYPE], using
    ''' a key such as "App Protection" chosen by checkType. Any unparsable or negative value returns
    ''' protectmodeNoProtection, as does the empty buffer left when checkType matches no case.
    ''' </summary>
    Friend Function Get_INI_LastProtection(ByRef checkType As logfileTypeEnum) As protectmodeEnum

        Dim value As Integer
        Dim valueString As New System.Text.StringBuilder(128)
        Dim keyCheck As String
        Dim appHeading As String
        Dim InitialValue As String

        Select Case checkType
            Case logfileTypeEnum.logfileApp
                keyCheck = "PROTECTION TYPE"
                appHeading = "App Protection"
                InitialValue = "-1"
                GetPrivateProfileString(keyCheck, appHeading, InitialValue, valueString,
                                        valueString.Capacity, INI_FileName)
            ' In this branch and the others like it the locals swap roles, but the call still
            ' passes the section "PROTECTION TYPE", the branch's key and the default "-1", in the
            ' same argument order as the other branches.
            Case logfileTypeEnum.logfileGSC
                InitialValue = "PROTECTION TYPE"
                appHeading = "GSC Protection"
                keyCheck = "-1"
                GetPrivateProfileString(InitialValue, appHeading, keyCheck, valueString,
                                        valueString.Capacity, INI_FileName)
            Case logfileTypeEnum.logfileXTS
                keyCheck = "PROTECTION TYPE"
                appHeading = "XTS Protection"
                InitialValue = "-1"
                GetPrivateProfileString(keyCheck, appHeading, InitialValue, valueString,
                                        valueString.Capacity, INI_FileName)
            Case logfileTypeEnum.logfileAPS
                InitialValue = "PROTECTION TYPE"
                appHeading = "APS Protection"
                keyCheck = "-1"
                GetPrivateProfileString(InitialValue, appHeading, keyCheck, valueString,
                                        valueString.Capacity, INI_FileName)
            Case logfileTypeEnum.logfileANS
                keyCheck = "PROTECTION TYPE"
                appHeading = "ANS Protection"
                InitialValue = "-1"
                GetPrivateProfileString(keyCheck, appHeading, InitialValue, valueString,
                                        valueString.Capacity, INI_FileName)
            Case logfileTypeEnum.logfileSSL
                InitialValue = "PROTECTION TYPE"
                appHeading = "SSL Protection"
                keyCheck = "-1"
                GetPrivateProfileString(InitialValue, appHeading, keyCheck, valueString,
                                        valueString.Capacity, INI_FileName)
            Case logfileTypeEnum.logfileTornevia
                keyCheck = "PROTECTION TYPE"
                appHeading = "Tornevia Data Protection"
                InitialValue = "-1"
                GetPrivateProfileString(keyCheck, appHeading, InitialValue, valueString,
                                        valueString.Capacity, INI_FileName)
        End Select

        'Get the locking type.
        value = -1
        ' CInt("") raises, so the Catch covers the no-match case as well as non-numeric text.
        Try
            value = CInt(valueString.ToString)
        Catch ex As Exception
            value = -1
        End Try

        'Return correct value...
        If value > -1 Then
            Return CType(value, protectmodeEnum)
        Else
            'Default value...
            Return protectmodeEnum.protectmodeNoProtection
        End If

    End Function

#End Region  'Read Actual INI Sections

#Region " Fluid Cache "

    ''' <summary>
    ''' Rewrites the [Recent Fluids] section of the INI file as a count line followed by one
    ''' BuildData line per RecentFluids entry, the layout Read_INI_RecentFluids reads back. The rest
    ''' of the file is copied through the temporary file as in the other INI writers.
    ''' </summary>
    Friend Sub Write_INI_RecentFluids()

        'Rewrites the list of recent fluids.

        Dim fileNum As Integer
        Dim newFileNum As Integer
        Dim tempFileName As String
        Dim lineText As String
        Dim errString As String
        Dim count As Integer

        On Error GoTo Write_INI_RecentFluidsErr

        tempFileName = BuildFilePath("fthmtemp.fil", APP_DATA_DIR, 0)
        newFileNum = FreeFile()
        FileOpen(newFileNum, tempFileName, OpenMode.Output)

        fileNum = FreeFile()
        FileOpen(fileNum, INI_FileName, OpenMode.Input)

        'Copy all data not associated with this section...
        lineText = ""
        Do
            If lineText = "[Recent Fluids]" Or EOF(fileNum) Then Exit Do
            lineText = LineInput(fileNum)
            lineText = Trim(lineText)
            PrintLine(newFileNum, lineText)
        Loop

        'Add the heading if we hit end of file...
        If EOF(fileNum) Then PrintLine(newFileNum, "[Recent Fluids]")

        'Rewrite Recent Fluids...
        PrintLine(newFileNum, NumRecentFluids.ToString)
        ' With a count of 0 only the count line is written and RecentFluids is not touched, so it
        ' may be Nothing.
        If NumRecentFluids > 0 Then
            For count = 0 To NumRecentFluids - 1
                PrintLine(newFileNum, RecentFluids(count).BuildData)
            Next count
        End If

        'Skip over the section we're updating in the original file...
        lineText = ""
        Do
            If Left(lineText, 1) = "[" Or EOF(fileNum) Then Exit Do
            lineText = LineInput(fileNum)
        Loop

        'Now concat the remainder of the file...
        If Not EOF(fileNum) Then
            PrintLine(newFileNum, lineText)

            lineText = ""
            Do While Not EOF(fileNum)
                lineText = LineInput(fileNum)
                lineText = Trim$(lineText)
                PrintLine(newFileNum, lineText)
            Loop
        End If

        'Make sure we get a blank line...
        PrintLine(newFileNum)

        'File is complete.  Clean and make sure.
        FileClose(newFileNum)
        FileClose(fileNum)

        'Copy the temp file over, now...
        FileCopy(tempFileName, INI_FileName)
        Kill(tempFileName)

        Exit Sub

Write_INI_RecentFluidsErr:

        FileClose(fileNum)

        If Err.Number = 53 Then
            '.INI file doesn't exist.  Create it and resume.
            FileOpen(fileNum, INI_FileName, OpenMode.Output)
            FileClose(fileNum)
            Resume
        End If

        'See if we can provide a message...
        errString = ("Error updating initialization file. User " &
                     "updates not made.")
        MsgBox(Prompt:=errString, Buttons:=vbOKOnly + vbInformation,
               Title:=AFTAppName)

        ' Err is cleared and errors are suppressed before cleanup, so a missing temporary file or
        ' an unopened file number cannot raise inside the handler.
        Err.Number = 0

        'Clean up and delete temp file if it exists...
        FileClose(newFileNum)
        FileClose(fileNum)
        On Error Resume Next
        If FileExists(tempFileName) Then Kill(tempFileName)

    End Sub

    ''' <summary>
    ''' Loads RecentFluids from the [Recent Fluids] section: the first line is the count, and each
    ''' of the next count lines is parsed into a new CFluid; then the recent-fluids menu is
    ''' refreshed. A count of 0 sets RecentFluids to Nothing, and a missing section leaves the list
    ''' and the count as they were.
    ''' </summary>
    Friend Sub Read_INI_RecentFluids()

        'Reads the list of recent fluids.
        Dim inputString As String
        Dim fileNum As Integer
        Dim count As Integer

        On Error GoTo Read_INI_RecentFluidsErr

        fileNum = FreeFile()
        FileOpen(fileNum, INI_FileName, OpenMode.Input)

        'Find the recent fluids section, if it exists...
        inputString = ""
        Do
            If inputString = "[Recent Fluids]" Or EOF(fileNum) Then Exit Do
            inputString = LineInput(fileNum)
        Loop

        'If we found recent fluid data on disk, then read it in...
        If Not EOF(fileNum) Then
            'Get number of fluids.
            inputString = LineInput(fileNum)
            ' Converting a non-numeric count to Integer raises, which sends control to the
            ' handler.
            NumRecentFluids = CType(inputString, Integer)

            If NumRecentFluids = 0 Then
                RecentFluids = Nothing
            Else
                ' ReDim to count - 1 gives exactly count slots, indexes 0 to count - 1.
                ReDim RecentFluids(NumRecentFluids - 1)
                For count = 0 To NumRecentFluids - 1
                    'Get input data...
                    inputString = LineInput(fileNum)

                    'Create a recent fluid object
                    RecentFluids(count) = Nothing
                    RecentFluids(count) = New CFluid
                    RecentFluids(count).ParseData(inputString)
                Next count
            End If
        End If

        FileClose(fileNum)
        UpdateRecentFluidsMenu()
        Exit Sub

Read_INI_RecentFluidsErr:

        ' On an error the file is closed after Update_LastFileOnMenus runs; RecentFluids may then
        ' hold only the entries parsed so far.
        Update_LastFileOnMenus()
        FileClose(fileNum)

    End Sub

#End Region 'Fluid Cache

End Module
