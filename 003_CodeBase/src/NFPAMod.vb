' Builds a printable hydraulic calculation sheet in a DevExpress spreadsheet control for the pipes
' along the flow path of one selected group. ResetNFPAOutput must run first, because it clears the
' control and the module-level counters. OutputNFPAData then checks that a group is selected and
' calls ProcessNFPAOutput, which walks the pipe list. It writes a three-row entry for each pipe
' with nonzero flow through AddRow, puts blank separator entries where the junction chain breaks,
' and pads the last page. AddRow opens pages through AddPage, which writes the header and rewrites
' every page's "Sheet N of M". The Get* helpers read solver output for a pipe or junction in the
' US or SI units chosen once per run, and format numbers through FormatReturnValue so that the
' decimals shown shrink as magnitude grows.
Option Compare Text

''' <summary>
''' All fields below are module-level and shared by every call, so only one report is built at a
''' time and the counters must be reset before each build; Option Compare Text makes the module's
''' string comparisons, such as the "US"/"SI" unit keys, case-insensitive.
''' </summary>
Module NFPAMod
#Region "Module Parameters"
    'The following parameters apply to their respective objects in System Data:
    Private Const MAXROWSPERPAGE = 29 'The maximum number of Data rows (Each data row contains 3 physical rows)
    ''' <summary>
    ''' Height in points (ResetNFPAOutput switches the document unit to Point) given to each page's
    ''' column heading row so its wrapped two-line headings are visible.
    ''' </summary>
    Private Const HEADERROWHEIGHT As Single = 22.5
    Private Const DATAROWHEIGHT As Single = 17
    ''' <summary>
    ''' Friend so the rest of the program can show the finished sheet; ResetNFPAOutput creates it on
    ''' first use and clears its document on later runs.
    ''' </summary>
    Friend NFPASpreadSheetControl As DevExpress.XtraSpreadsheet.SpreadsheetControl
    Private NFPAWorksheet As DevExpress.Spreadsheet.Worksheet = Nothing
    ''' <summary>
    ''' Number of worksheet rows written so far, which is also the zero-based index of the next free
    ''' row; A1-style range strings therefore address that row as CurrentRowInWorksheet + 1.
    ''' </summary>
    Private CurrentRowInWorksheet As Integer = 0
    ''' <summary>
    ''' Pages started so far; AddPage increments it and prints it as the total in every page's
    ''' "Sheet N of M" block.
    ''' </summary>
    Private PageCounter As Integer = 0
    ''' <summary>
    ''' Physical rows used on the current page: 0 before the first page, 5 right after a page
    ''' header, then 3 more per entry, so it runs 5, 8, 11 and on up to 29.
    ''' </summary>
    Private CurrentRowOnPrintablePage As Integer = 0
    ''' <summary>
    ''' Page number to the zero-based worksheet row where that page's title row sits, kept so
    ''' AddPage can rewrite every title block when the page total changes.
    ''' </summary>
    Private PageInfoDictionary As New Dictionary(Of Integer, Integer)
    Private TextSize As Integer = 8
    ''' <summary>
    ''' Flow text of the last entry written, used by AddRow to print the flow added between
    ''' consecutive entries.
    ''' </summary>
    Private PreviousFlow As String = "0.0"
    ''' <summary>
    ''' Only ever "US" or "SI"; set once per run in ProcessNFPAOutput and read by every heading and
    ''' unit helper.
    ''' </summary>
    Private UnitsToUse As String = "US"
    Private Workbook As DevExpress.Spreadsheet.IWorkbook = Nothing
    ''' <summary>
    ''' PipeObj indexes along the selected path as filled by BuildNFPAFlowPipeList; entries equal to
    ''' 0 name no pipe and are skipped when rows are written.
    ''' </summary>
    Private PipeArray As Integer()

#End Region

#Region "Reset and prepare for output method"
    ''' <summary>
    ''' Must run before each report: the counters drive all row and page arithmetic, and the fresh
    ''' PageInfoDictionary keeps AddPage's Dictionary.Add from throwing on a page number left from
    ''' an earlier run.
    ''' </summary>
    Friend Sub ResetNFPAOutput()
        If NFPASpreadSheetControl IsNot Nothing Then
            NFPASpreadSheetControl.CreateNewDocument()
        Else
            NFPASpreadSheetControl = New DevExpress.XtraSpreadsheet.SpreadsheetControl
        End If
        CurrentRowInWorksheet = 0
        PageCounter = 0
        CurrentRowOnPrintablePage = 0
        PageInfoDictionary = New Dictionary(Of Integer, Integer)
        TextSize = 8
        PreviousFlow = "0.0"
        UnitsToUse = "US"
        PipeArray = Nothing
        ' Sheet tabs are hidden since the whole report lives on the single active worksheet.
        NFPASpreadSheetControl.Options.TabSelector.Visibility = DevExpress.XtraSpreadsheet.SpreadsheetElementVisibility.Hidden
        NFPAWorksheet = NFPASpreadSheetControl.ActiveWorksheet

        ' Print setup: every page is centered on the paper both ways and laid out in landscape.
        NFPAWorksheet.PrintOptions.CenterHorizontally = True
        NFPAWorksheet.PrintOptions.CenterVertically = True
        NFPAWorksheet.ActiveView.Orientation = DevExpress.Spreadsheet.PageOrientation.Landscape
        Workbook = NFPASpreadSheetControl.Document
        ' With the unit set to points, the row heights used here and in AddPageHeader (17 and
        ' 22.5) are read as points.
        DirectCast(Workbook, DevExpress.Spreadsheet.ISpreadsheetComponent).Unit = DevExpress.Office.DocumentUnit.Point
        'The default row height for NFPAWorksheet must be set to the necessary value for the print header to function properly
        NFPAWorksheet.DefaultRowHeight = 17
    End Sub
#End Region

    Friend Function OutputNFPAData() As Boolean
        ' Fails when no group name is stored or when GetGroupNameIndex gives 0, which this module
        ' treats as "no matching general group"; the message tells the user to create a group when
        ' none exist, otherwise to pick one.
        If Common.EmptyString(COMPDATA.OutputData.NFPAGroupName) = True OrElse COMPDATA.WkspGroups.GetGroupNameIndex(COMPDATA.OutputData.NFPAGroupName, CGroup.grouptypeEnum.grouptypeGeneral) = 0 Then
            Select Case COMPDATA.WkspGroups.NumGroups
                Case 0
                    COMMON.ShowMessage("One or more groups need to be created for NFPA Analysis. Please create and select a group and then run the model again.", MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing)
                Case Else
                    COMMON.ShowMessage("A group needs to be selected for NFPA Analysis. Please select a group from the menu: ""Tools -> Select NFPA Group"". Run the model again after a group is selected.", MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing)
            End Select
            Return False
        End If
        ' Relies on ResetNFPAOutput having already created NFPAWorksheet and zeroed the counters.
        ProcessNFPAOutput()
        Return True

    End Function

#Region "Validate selected group has only one path"
    ''' <summary>
    ''' Asks the group to build its single-path pipe list, then turns error numbers 1 to 4 into a
    ''' message shown to the user. When the workspace holds more than one group, the wording also
    ''' suggests selecting another group. Only error 0 stores the list in PipeArray, and the result
    ''' is True exactly when a message was shown.
    ''' </summary>
    Friend Function GroupErrorsExist(GroupIndex As Integer) As Boolean
        Dim SingleSelectedGroup As Boolean = False
        Dim GroupPipeArray As Integer()
        Dim ErrorNumber As Integer
        Dim ErrorMessage As String = ""
        'Detect if Group Select dialog will return a list.  Adjust error message if it will
        ErrorNumber = 0  'will be an error value 0 to 4

        If COMPDATA.WkspGroups.NumGroups = 1 Then
            SingleSelectedGroup = True
        Else
            SingleSelectedGroup = False
        End If
        ' The group's pipe count goes in, and GroupPipeArray and ErrorNumber come back filled; a
        ' number outside 0 to 4 matches no case below, so it yields False with no message and
        ' leaves PipeArray unchanged.
        COMPDATA.WkspGroups.Item(GroupIndex).BuildNFPAFlowPipeList(COMPDATA.WkspGroups.Item(GroupIndex).NumPipes(), GroupPipeArray, ErrorNumber) ' 02/24/18 Fathom-150 FATHOM 10.0.1097.28258

        Dim ErrorExists As Boolean = False
        Select Case ErrorNumber
            Case 0
                PipeArray = GroupPipeArray
                ErrorExists = False
            Case 1
                If SingleSelectedGroup Then
                    ErrorMessage = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "There are no spray junctions in the group you selected. Please edit group or create a group that has spray junctions.", "", "", "", "")
                Else
                    ErrorMessage = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "There are no spray junctions in the group you selected. Please select another group, edit the group, or create another group that has spray junctions.", "", "", "", "")
                End If
                ErrorExists = True
            Case 2
                If SingleSelectedGroup = True Then
                    ErrorMessage = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "There is more than one path to a spray. Please edit group or create a group that has only one path to a spray.", "", "", "", "")
                Else
                    ErrorMessage = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "There is more than one path to a spray. Please select another group, edit the group, or create another group that has only one path to a spray.", "", "", "", "")
                End If

                ErrorExists = True
            Case 3
                If SingleSelectedGroup = True Then
                    ErrorMessage = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "There is not a common end junction in the group. Please edit group or create a group that has only one path to an end junction.", "", "", "", "")
                Else
                    ErrorMessage = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "There is not a common end junction in the group. Please select another group, edit the group, or create another group that has only one path to an end junction.", "", "", "", "")
                End If
                ErrorExists = True
            Case 4
                If SingleSelectedGroup = True Then
                    ErrorMessage = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "One or more sprays do not have a connected pipe. Please edit group or create a group that has pipes connected to the spray junctions.", "", "", "", "")
                Else
                    ErrorMessage = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "One or more sprays do not have a connected pipe. Please select another group, edit the group, or create another group that  has pipes connected to the spray junctions.", "", "", "", "")
                End If
                ErrorExists = True
        End Select

        If ErrorExists Then ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing)
        Return ErrorExists
    End Function
#End Region

#Region "Required for output of program."
    ''' <summary>
    ''' Builds the whole sheet in order: choose units, rebuild and walk PipeArray writing entries,
    ''' pad the last page, then lock, protect and size the visible area.
    ''' </summary>
    Private Sub ProcessNFPAOutput()
        ' Receives the error number from the BuildNFPAFlowPipeList call below; its value is not
        ' read afterwards.
        Dim Index As Integer 'not used
        Dim RowFormat As DevExpress.Spreadsheet.Formatting = Nothing
        Dim NFPAGroupIndex As Integer = -1
        ' An index of 0 means the stored group name matches no general group, and nothing is
        ' written.
        NFPAGroupIndex = COMPDATA.WkspGroups.GetGroupNameIndex(COMPDATA.OutputData.NFPAGroupName, CGroup.grouptypeEnum.grouptypeGeneral)
        If NFPAGroupIndex = 0 Then
            ShowMessage("There is no NFPA group defined. Please select an NFPA group from the tools menu.", 0 + 16, 0, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing)
        Else
            'The group has already been checked for validity... there is only 1 path and that path is not branching 
            'This call will only return a single group....the selected one
            COMPDATA.WkspGroups.Item(NFPAGroupIndex).BuildNFPAFlowPipeList(COMPDATA.WkspGroups.Item(NFPAGroupIndex).NumPipes(), PipeArray, Index)

            ' When both unit systems are enabled SIDefault decides; UnitsToUse has to be set here,
            ' before the first AddPage, because headings and every value lookup read it.
            Select Case COMPDATA.ParameterData.UnitSystem
                Case UNITS.unitsystemEnum.unitsystemBoth
                    If Not COMPDATA.ParameterData.SIDefault Then
                        UnitsToUse = "US"
                    Else
                        UnitsToUse = "SI"
                    End If
                Case UNITS.unitsystemEnum.unitsystemEnglish
                    UnitsToUse = "US"
                Case UNITS.unitsystemEnum.unitsystemMetric
                    UnitsToUse = "SI"
            End Select

            Dim CurrentPipe As Integer = -1
            Dim PreviousPipe As Integer = -1

            ' PipeArray holds PipeObj indexes, while the Get* helpers take pipe numbers and map
            ' back through PipeIndexFromTag, which is why CurrentPipe takes the pipe's Number.
            For Each PipeIndex As Integer In PipeArray
                If PipeIndex = 0 Then Continue For 'The first pipe in the array is 0, so no data is returned for it
                CurrentPipe = PipeObj(PipeIndex).Number
                Dim Flow As String = GetFlow(CurrentPipe)
                ' The flow string is compared as a number, so "0.0" counts as zero: pipes without
                ' flow get no entry at all.
                If Flow <> 0 Then
                    ' Consecutive pipes are expected to chain upstream, with this pipe's
                    ' downstream junction equal to the previous pipe's upstream junction; when
                    ' that link breaks a blank separator entry is written first, and the first
                    ' pipe never triggers one.
                    If PreviousPipe > 0 Then
                        If PipeObj(PipeIndex).DownstreamJctIndex <> PipeObj(PreviousPipe).UpstreamJctIndex Then
                            NewGroup()
                        End If
                    End If
                    'Add New Row
                    AddRow(CurrentPipe)
                End If
                ' Updated for every nonzero array entry, including pipes skipped for zero flow, so
                ' the chain test compares array neighbours rather than the last written entry.
                PreviousPipe = PipeIndex
            Next
            ' Pads the final page with blank labelled entries so it prints as a complete form.
            FillOutPage()
            ' CurrentRowInWorksheet equals the number of rows written, so A1:L up to it covers the
            ' whole report.
            RowFormat = NFPAWorksheet.Range("A1:L" & CurrentRowInWorksheet).BeginUpdateFormatting
            RowFormat.Protection.Locked = True
            RowFormat.EndUpdate()
            ' Protection keeps the locked cells from being edited while column formatting stays
            ' permitted.
            NFPAWorksheet.Protect("", DevExpress.Spreadsheet.WorksheetProtectionPermissions.FormatColumns)
            ' Every page takes exactly 29 rows (5 header rows plus 8 entries of 3), so 12 columns
            ' (A to L) by 29 × PageCounter rows shows the full report and nothing past it.
            NFPASpreadSheetControl.WorksheetDisplayArea.SetSize(NFPASpreadSheetControl.ActiveWorksheet.Index, 12, MAXROWSPERPAGE * PageCounter)
            NFPAWorksheet.ActiveView.ShowGridlines = False
        End If
    End Sub
#End Region

#Region "Basic Formatting Methods"
    ''' <summary>
    ''' Starts a page at the next free row: records where it begins, separates it from the previous
    ''' page, writes the header through AddPageHeader, then rewrites the title block of every page
    ''' so far so that the "of M" total stays right as pages are added.
    ''' </summary>
    Private Sub AddPage()
        Dim RowFormat As DevExpress.Spreadsheet.Formatting = Nothing
        PageCounter += 1
        ' Recorded before AddPageHeader moves CurrentRowInWorksheet on, so the stored value is the
        ' zero-based index of the page's title row.
        PageInfoDictionary.Add(PageCounter, CurrentRowInWorksheet)
        If PageCounter > 1 Then
            ' From the second page on, the previous page's last row (A1 number
            ' CurrentRowInWorksheet) gets a thick bottom edge, and a manual page break goes at
            ' zero-based row CurrentRowInWorksheet so printing starts the new page at its title.
            RowFormat = NFPAWorksheet.Range("A" & CurrentRowInWorksheet & ":L" & CurrentRowInWorksheet).BeginUpdateFormatting
            RowFormat.Borders.BottomBorder.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thick
            RowFormat.EndUpdate()
            NFPAWorksheet.HorizontalPageBreaks.Add(CurrentRowInWorksheet)
        End If
        AddPageHeader()
        ' Every recorded page is rewritten, not only the new one: when the third page opens, pages
        ' 1 and 2 change from "of 2" to "of 3".
        For Each KVPair As KeyValuePair(Of Integer, Integer) In PageInfoDictionary
            Dim PageNumber As Integer = KVPair.Key
            Dim RowIndex As Integer = KVPair.Value
            Dim ForSB As New System.Text.StringBuilder
            Dim SheetBy As New System.Text.StringBuilder
            ForSB.AppendLine("For: ____________________________________________")
            ForSB.AppendLine(" _______________________________________________")
            ForSB.AppendLine(" _______________________________________________")
            ForSB.AppendLine(" _______________________________________________")
            SheetBy.AppendLine("Sheet " & PageNumber & " of " & PageCounter)
            SheetBy.AppendLine("By: _____________________")
            ' Today's date is appended after the blank underline on the same line.
            SheetBy.AppendLine("Date:____________" & Today)
            SheetBy.AppendLine("Job No.: _____________________")
            ' Zero-based RowIndex is the merged A:L title row; RowIndex + 1 in columns 0 and 7 are
            ' the top-left cells of the merged A:G and H:L blocks that AddPageHeader built beneath
            ' it.
            NFPAWorksheet.Cells.Item(RowIndex, 0).Font.Color = Color.Red
            NFPAWorksheet.Cells.Item(RowIndex + 1, 0).Font.Color = Color.Red
            NFPAWorksheet.Cells.Item(RowIndex + 1, 7).Font.Color = Color.Red
            NFPAWorksheet.Cells.Item(RowIndex, 0).Font.Size = 12
            NFPAWorksheet.Cells.Item(RowIndex + 1, 0).Font.Size = 10
            NFPAWorksheet.Cells.Item(RowIndex + 1, 7).Font.Size = 10
            NFPAWorksheet.Cells.Item(RowIndex, 0).Font.Bold = True
            NFPAWorksheet.Cells.Item(RowIndex + 1, 0).Font.Bold = True
            NFPAWorksheet.Cells.Item(RowIndex + 1, 7).Font.Bold = True
            NFPAWorksheet.Cells.Item(RowIndex, 0).Alignment.WrapText = True
            NFPAWorksheet.Cells.Item(RowIndex + 1, 0).Alignment.WrapText = True
            NFPAWorksheet.Cells.Item(RowIndex + 1, 7).Alignment.WrapText = True
            NFPAWorksheet.Cells.Item(RowIndex, 0).Alignment.Horizontal = DevExpress.Spreadsheet.SpreadsheetHorizontalAlignment.Center
            NFPAWorksheet.Cells.Item(RowIndex + 1, 0).Alignment.Horizontal = DevExpress.Spreadsheet.SpreadsheetHorizontalAlignment.Left
            NFPAWorksheet.Cells.Item(RowIndex + 1, 7).Alignment.Horizontal = DevExpress.Spreadsheet.SpreadsheetHorizontalAlignment.Right
            NFPAWorksheet.Cells.Item(RowIndex, 0).Value = "Hydraulic Calculations"
            NFPAWorksheet.Cells.Item(RowIndex + 1, 0).Value = ForSB.ToString
            NFPAWorksheet.Cells.Item(RowIndex + 1, 7).Value = SheetBy.ToString
        Next
    End Sub

    ''' <summary>
    ''' Writes a five-row header at the next free row: a title row merged across A:L, a three-row
    ''' band split into A:G and H:L for AddPage to fill, and a row of column headings. It leaves
    ''' CurrentRowInWorksheet past the header and CurrentRowOnPrintablePage at 5.
    ''' </summary>
    Private Sub AddPageHeader()
        'Note:Row insertions are included after this subroutine is run. Therefore the header is 3 rows lower than CurrentRowInWorksheet
        Dim RowFormat As DevExpress.Spreadsheet.Formatting = Nothing
        Dim HeaderStrings As New List(Of String)
        Dim HeaderColumnWidth As New List(Of Single)
        Dim Index As Integer
        Dim MergeList As New List(Of String)
        RowFormat = Nothing
        Dim Workbook As DevExpress.Spreadsheet.IWorkbook = NFPASpreadSheetControl.Document
        ' Rows() is zero-based, so index CurrentRowInWorksheet + 4 is the same row the A1 strings
        ' below call CurrentRowInWorksheet + 5, the column heading row.
        NFPAWorksheet.Rows(CurrentRowInWorksheet + 4).Height = HEADERROWHEIGHT 'This is specific to NFPF because of two-row text
        ' Eleven headings and widths in column order; they cover the twelve columns A to L because
        ' B and C are merged under one heading.
        HeaderStrings.Add("Step No.")
        HeaderColumnWidth.Add(4)
        HeaderStrings.Add("Nozzle Ident. and Location")
        HeaderColumnWidth.Add(6.65)
        Select Case UnitsToUse
            Case "US"
                HeaderStrings.Add("Flow in GPM")
            Case "SI"
                HeaderStrings.Add("Flow in LPM")
        End Select
        HeaderColumnWidth.Add(6.5)
        HeaderStrings.Add("Pipe Size")
        HeaderColumnWidth.Add(9.75)
        HeaderStrings.Add("Pipe Fittings and Devices")
        HeaderColumnWidth.Add(11)
        HeaderStrings.Add("Equiv. Pipe Length")
        HeaderColumnWidth.Add(7.75)
        Select Case UnitsToUse
            Case "US"
                HeaderStrings.Add("Friction Loss PSI/Foot")
            Case "SI"
                HeaderStrings.Add("Friction Loss BAR/m")
        End Select
        HeaderColumnWidth.Add(8.5)
        HeaderStrings.Add("Pressure Summary")
        HeaderColumnWidth.Add(6.75)
        HeaderStrings.Add("Normal Pressure")
        HeaderColumnWidth.Add(6.25)
        HeaderStrings.Add("Notes")
        HeaderColumnWidth.Add(39.7)
        HeaderStrings.Add("Ref. Step")
        HeaderColumnWidth.Add(3)
        ' Merges the title row, the A:G and H:L bands over the next three rows, and B:C on the
        ' heading row.
        MergeList.Add("A" & CurrentRowInWorksheet + 1 & ":L" & CurrentRowInWorksheet + 1)
        MergeList.Add("A" & CurrentRowInWorksheet + 2 & ":G" & CurrentRowInWorksheet + 4)
        MergeList.Add("H" & CurrentRowInWorksheet + 2 & ":L" & CurrentRowInWorksheet + 4)
        MergeList.Add("B" & CurrentRowInWorksheet + 5 & ":C" & CurrentRowInWorksheet + 5)
        For Each MergeRange As String In MergeList
            Dim CreateRange As DevExpress.Spreadsheet.CellRange = NFPAWorksheet.Range.Item(MergeRange)
            NFPAWorksheet.MergeCells(CreateRange)
        Next
        MergeList.Clear()
        Index = 0
        ' Index walks the heading lists. A merged cell that is not its range's left column (C
        ' under the B:C merge) takes the previous width and no text, so C gets B's 6.65 and D
        ' receives the flow heading; every other cell takes the next heading and width.
        For Each Cell As DevExpress.Spreadsheet.Cell In NFPAWorksheet.Range("A" & CurrentRowInWorksheet + 5 & ":L" & CurrentRowInWorksheet + 5)
            If Cell.IsMerged = True AndAlso Cell.ColumnIndex <> Cell.GetMergedRanges(0).LeftColumnIndex Then
                Cell.ColumnWidthInCharacters = HeaderColumnWidth(Index - 1)
            Else
                Cell.Value = HeaderStrings(Index)
                Cell.Font.Color = Color.Red
                Cell.Font.Size = TextSize
                Cell.Font.Bold = True
                Cell.Alignment.WrapText = True
                Cell.Alignment.Horizontal = DevExpress.Spreadsheet.SpreadsheetHorizontalAlignment.Center
                Cell.ColumnWidthInCharacters = HeaderColumnWidth(Index)
                Index += 1
            End If
        Next
        ' Thick frame around the title and band rows; the heading row then gets a medium bottom
        ' line, thin column separators and thick outer edges.
        RowFormat = NFPAWorksheet.Range("A" & CurrentRowInWorksheet + 1 & ":L" & CurrentRowInWorksheet + 4).BeginUpdateFormatting
        RowFormat.Borders.TopBorder.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thick
        RowFormat.Borders.LeftBorder.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thick
        RowFormat.Borders.RightBorder.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thick
        RowFormat.Borders.BottomBorder.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thick
        RowFormat.EndUpdate()
        RowFormat = NFPAWorksheet.Range("A" & CurrentRowInWorksheet + 5 & ":L" & CurrentRowInWorksheet + 5).BeginUpdateFormatting
        RowFormat.Borders.BottomBorder.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Medium
        RowFormat.Borders.InsideVerticalBorders.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thin
        RowFormat.EndUpdate()
        RowFormat = NFPAWorksheet.Range("A" & CurrentRowInWorksheet + 5 & ":A" & CurrentRowInWorksheet + 5).BeginUpdateFormatting
        RowFormat.Borders.LeftBorder.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thick
        RowFormat.EndUpdate()
        RowFormat = NFPAWorksheet.Range("L" & CurrentRowInWorksheet + 5 & ":L" & CurrentRowInWorksheet + 5).BeginUpdateFormatting
        RowFormat.Borders.RightBorder.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thick
        RowFormat.EndUpdate()

        ' Five rows used by the header; the page's row count restarts at 5 so the capacity check
        ' in AddRow lines up.
        CurrentRowInWorksheet += 5
        CurrentRowOnPrintablePage = 5
    End Sub


    ''' <summary>
    ''' Writes one entry as three physical rows, either for a pipe number or, when PipeNumber is
    ''' -999, as a blank entry that shows only the labels. A new page is opened first when needed.
    ''' </summary>
    Private Sub AddRow(ByRef PipeNumber As Integer)
        ' A page opens before the very first entry and whenever CurrentRowOnPrintablePage is a
        ' multiple of MAXROWSPERPAGE (29). Since the count runs 5, 8, and on up to 29, a page
        ' holds eight entries (5 + 8 × 3 = 29), and the ninth opens the next page.
        If CurrentRowOnPrintablePage = 0 Then
            AddPage()
        ElseIf CurrentRowOnPrintablePage > 0 AndAlso CurrentRowOnPrintablePage Mod MAXROWSPERPAGE <> 0 Then
            'do nothing
        Else
            AddPage()
        End If

        Dim Step_Num As String = ""
        Dim FlowUnits As String = ""
        Dim PressureUnits As String = ""
        Dim EquivPipeLengthUnits As String = ""
        Dim FlowQ As String = ""
        Dim PipeSize As String = ""
        Dim PipeID As String = ""
        Dim JunctionName As String = ""
        Dim PipeLength As String = ""
        Dim FittingsAndDevices As String = ""
        Dim FittingsEquivLength As String = ""
        Dim PressureLossThroughLengthOfPipe As String = ""
        Dim UpstreamPressureLossByLength As String = ""
        Dim DownstreamPressure As String = ""
        Dim DynamicPressure As String = ""
        Dim StaticPressure As String = ""
        Dim TotalEquivLength As String = ""
        Dim PressureLossByLength As String = ""
        Dim PressureLossThroughPipe As String = ""
        Dim PressureElevation As String = ""
        Dim JunctionElevation As String = ""

        PressureUnits = ""
        EquivPipeLengthUnits = ""
        PressureElevation = ""
        JunctionElevation = ""
        Dim UpstreamJunctionEquivLen As String = ""
        UpstreamPressureLossByLength = ""
        Dim DownstreamJunctionEquivLen As String = ""
        Dim BVPressureLoss As String = ""
        Dim WorksheetRow As New List(Of String)
        Dim RowFormat As DevExpress.Spreadsheet.Formatting = Nothing


        ' A real pipe gathers every display string from output data; a blank entry leaves them
        ' empty.
        If PipeNumber <> -999 Then
            FlowUnits = GetFlowUnits()
            PressureUnits = GetPressureUnits("Static")
            EquivPipeLengthUnits = GetEquivPipeLengthUnits()
            PressureElevation = GetPressureUnits("Gradient")
            FlowQ = GetFlow(PipeNumber)
            PipeSize = GetPipeSize(PipeNumber)
            PipeID = GetPipeID(PipeNumber)
            JunctionName = GetDownstreamJunctionName(PipeNumber)
            ' Arguments bind by position. BVPressureLoss receives the junction pressure loss,
            ' JunctionElevation its elevation change and UpstreamJunctionEquivLen its equivalent
            ' length. DownstreamJunctionEquivLen receives the sub's UpstreamPressureLossByLength
            ' output, which is always "0". This method's UpstreamPressureLossByLength fills the
            ' output-pressure slot.
            GetUpstreamJunctionProperties(PipeNumber, BVPressureLoss, JunctionElevation, UpstreamJunctionEquivLen, DownstreamJunctionEquivLen, UpstreamPressureLossByLength, FittingsAndDevices)

            PipeLength = GetPipeLength(PipeNumber)
            '20180224 Begin - Fathom-159: Added FormatReturnValue function to properly format displayed values. Fathom 10.0.1109.17235
            '####################################################################
            Dim LineEquivLength As Single = Common.CSingle(GetFittingsEquivLength(PipeNumber), False, False) + Common.CSingle(UpstreamJunctionEquivLen, False, False)
            ' F is the pipe's own fittings equivalent length plus the upstream junction's
            ' equivalent length, e.g. 4.2 + 6.0 = 10.2, shown as "10.2".
            FittingsEquivLength = FormatReturnValue(CStr(LineEquivLength))
            '########################################################################
            '20180224 End - Fathom-159
            DownstreamPressure = GetDownstreamPressure(PipeNumber)
            '20180224 Begin - Fathom-159: Added FormatReturnValue function to properly format displayed values. Fathom 10.0.1109.17235
            '####################################################################
            Dim LineElevation As Single = Common.CSingle(GetPressureElevation(PipeNumber), False, False) + Common.CSingle(JunctionElevation, False, False)
            ' Pe is the pipe's elevation pressure change plus the upstream junction's, formatted
            ' once after adding.
            JunctionElevation = FormatReturnValue(CStr(LineElevation))
            '####################################################################
            '20180224 End - Fathom-159
            '20180224 Begin - Fathom-159: Added FormatReturnValue function to properly format displayed values. Fathom 10.0.1109.17235
            '####################################################################
            Dim LineLossThroughLengthOfPipe As Single = Common.CSingle(GetPressureLossByLength(PipeNumber), False, False) + Common.CSingle(DownstreamJunctionEquivLen, False, False)
            ' Friction loss per length from output data; the added term comes back as "0" from
            ' GetUpstreamJunctionProperties.
            PressureLossThroughLengthOfPipe = FormatReturnValue(CStr(LineLossThroughLengthOfPipe))
            '####################################################################
            '20180224 End - Fathom-159
            '20180224 Begin - Fathom-159:Added the Junction Exit Loss Factor to be consistent with what is reported in component and system data. Fathom 10.0.1109.17235
            '####################################################################
            Dim LineLossThroughPipe As Single = Common.CSingle(GetPressureLossThroughPipe(PipeNumber), False, False) + Common.CSingle(BVPressureLoss, False, False)
            ' Pf is the pipe's friction loss plus the upstream junction's pressure loss, both
            ' already in differential pressure units.
            PressureLossThroughPipe = FormatReturnValue(CStr(LineLossThroughPipe))
            '####################################################################
            '20180224 End - Fathom-159
            TotalEquivLength = GetTotalEquivLength(PipeLength, FittingsEquivLength)
            DynamicPressure = GetDynamicPressure(PipeNumber)
            StaticPressure = GetStaticPressure(PipeNumber)
        Else

            ' Blank entries clear the running flow, and it ends up as the empty FlowQ at the
            ' bottom, so the entry after a separator shows a plain "q" with no increment.
            PreviousFlow = "0.0"
        End If
        WorksheetRow.Add("A" & CurrentRowInWorksheet + 1 & ":A" & CurrentRowInWorksheet + 3)
        WorksheetRow.Add("B" & CurrentRowInWorksheet + 1 & ":B" & CurrentRowInWorksheet + 3)
        WorksheetRow.Add("C" & CurrentRowInWorksheet + 1 & ":C" & CurrentRowInWorksheet + 3)
        WorksheetRow.Add("D" & CurrentRowInWorksheet + 1 & ":D" & CurrentRowInWorksheet + 2)
        WorksheetRow.Add("E" & CurrentRowInWorksheet + 1 & ":E" & CurrentRowInWorksheet + 3)
        WorksheetRow.Add("F" & CurrentRowInWorksheet + 1 & ":F" & CurrentRowInWorksheet + 3)
        WorksheetRow.Add("H" & CurrentRowInWorksheet + 1 & ":H" & CurrentRowInWorksheet + 3)
        WorksheetRow.Add("K" & CurrentRowInWorksheet + 1 & ":K" & CurrentRowInWorksheet + 3)
        WorksheetRow.Add("L" & CurrentRowInWorksheet + 1 & ":L" & CurrentRowInWorksheet + 3)

        For Each MergeRange As String In WorksheetRow
            Dim CreateRange As DevExpress.Spreadsheet.CellRange = NFPAWorksheet.Range.Item(MergeRange)
            NFPAWorksheet.MergeCells(CreateRange)
        Next
        ' For each writable cell, in the order the loop below visits them, LeftStrings holds the
        ' label and RightStrings holds the value; both lists must have exactly 19 entries.
        Dim LeftStrings As New List(Of String)
        Dim RightStrings As New List(Of String)
        LeftStrings.Add("")
        RightStrings.Add("")
        LeftStrings.Add("")
        RightStrings.Add("")
        LeftStrings.Add("")
        RightStrings.Add(JunctionName)
        ' The increment shows only when a previous nonzero flow exists and differs, e.g. previous
        ' "12.5" and current "20.0" give "q  7.5"; the subtraction converts both strings to
        ' numbers.
        If (PreviousFlow = "" OrElse PreviousFlow = 0) Or PreviousFlow = FlowQ Then
            LeftStrings.Add("q")
            RightStrings.Add("")
        Else
            LeftStrings.Add("q  ")
            RightStrings.Add(FlowQ - PreviousFlow)
        End If
        If PipeNumber = -999 Then
            LeftStrings.Add("")
            RightStrings.Add("")
        Else
            LeftStrings.Add("")
            RightStrings.Add(PipeSize & vbCrLf & "(" & PipeID & ")")
        End If
        LeftStrings.Add("")
        RightStrings.Add(FittingsAndDevices)
        LeftStrings.Add("L  ")
        RightStrings.Add(PipeLength)
        LeftStrings.Add("")
        RightStrings.Add(PressureLossThroughLengthOfPipe)
        LeftStrings.Add("Pt  ")
        RightStrings.Add(DownstreamPressure)
        LeftStrings.Add("Pt  ")
        RightStrings.Add(DownstreamPressure)
        LeftStrings.Add("")
        RightStrings.Add("")
        LeftStrings.Add("")
        RightStrings.Add("")
        LeftStrings.Add("F  ")
        RightStrings.Add(FittingsEquivLength)

        ' A zero or empty elevation change shows the Pe label with no value.
        If JunctionElevation = "" OrElse JunctionElevation = 0 Then
            LeftStrings.Add("Pe")
            RightStrings.Add("")
        Else
            LeftStrings.Add("Pe  ")
            RightStrings.Add(JunctionElevation)
        End If
        LeftStrings.Add("Pv  ")
        RightStrings.Add(DynamicPressure)
        LeftStrings.Add("Q  ")
        RightStrings.Add(FlowQ)
        LeftStrings.Add("T  ")
        RightStrings.Add(TotalEquivLength)
        LeftStrings.Add("Pf  ")
        RightStrings.Add(PressureLossThroughPipe)
        LeftStrings.Add("Pn  ")
        RightStrings.Add(StaticPressure)


        Dim NameIndex As Integer = 0
        ' Cells are visited row by row, skipping those below a merge's top row: 12 on the first
        ' row (A to L), 3 on the second (G, I, J) and 4 on the third (D, G, I, J), 19 in all to
        ' match the string lists. Changing a merge above shifts every later value, so the merges
        ' and the lists must change together.
        For Each Cell As DevExpress.Spreadsheet.Cell In NFPAWorksheet.Range("A" & CurrentRowInWorksheet + 1 & ":L" & CurrentRowInWorksheet + 3)
            If Cell.IsMerged = True AndAlso Cell.RowIndex <> Cell.GetMergedRanges(0).TopRowIndex Then
                'Do nothing
            Else
                Cell.Value = LeftStrings.Item(NameIndex)
                Cell.Value = Cell.Value.ToString & RightStrings.Item(NameIndex)
                Cell.Font.Color = Color.Black
                Cell.Font.Bold = True
                Cell.Font.Size = TextSize
                Cell.Alignment.WrapText = True
                NameIndex += 1
            End If
        Next
        WorksheetRow.Clear()
        ' Thin lines inside the entry, a medium line under it and thick left and right edges that
        ' carry the page frame down.
        RowFormat = NFPAWorksheet.Range("A" & CurrentRowInWorksheet + 1 & ":L" & CurrentRowInWorksheet + 3).BeginUpdateFormatting
        RowFormat.Borders.InsideHorizontalBorders.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thin
        RowFormat.Borders.InsideVerticalBorders.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thin
        RowFormat.EndUpdate()
        RowFormat = NFPAWorksheet.Range("A" & CurrentRowInWorksheet + 3 & ":L" & CurrentRowInWorksheet + 3).BeginUpdateFormatting
        RowFormat.Borders.BottomBorder.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Medium
        RowFormat.EndUpdate()
        RowFormat = NFPAWorksheet.Range("A" & CurrentRowInWorksheet & ":A" & CurrentRowInWorksheet + 3).BeginUpdateFormatting
        RowFormat.Borders.LeftBorder.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thick
        RowFormat.EndUpdate()
        RowFormat = NFPAWorksheet.Range("L" & CurrentRowInWorksheet & ":L" & CurrentRowInWorksheet + 3).BeginUpdateFormatting
        RowFormat.Borders.RightBorder.LineStyle = DevExpress.Spreadsheet.BorderLineStyle.Thick
        RowFormat.EndUpdate()
        ' Each entry adds three physical rows, and its flow becomes the base for the next entry's
        ' increment.
        CurrentRowOnPrintablePage += 3
        CurrentRowInWorksheet += 3
        PreviousFlow = FlowQ
    End Sub

    ''' <summary>
    ''' Marks the start of a new run of connected pipes by writing a blank entry through
    ''' AddBlankRow; it returns Nothing.
    ''' </summary>
    Private Function NewGroup()
        AddBlankRow()

        Return Nothing
    End Function


    ''' <summary>
    ''' The blank entry is skipped when the page is exactly full at 29 rows, so a separator never
    ''' opens a page by itself; the next real entry starts the new page instead.
    ''' </summary>
    Private Function AddBlankRow()
        ' Add a blank Row
        If CurrentRowOnPrintablePage <> MAXROWSPERPAGE Then
            Dim PipeNumber As Integer = -999 ' used to indicate a blank row
            AddRow(PipeNumber)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Bounds are fixed when the loop starts, and each pass adds three rows: from 14 it runs for
    ''' 14, 17, 20, 23 and 26, five blank entries ending at 29; from 29 it adds none.
    ''' </summary>
    Private Sub FillOutPage()
        For Index As Integer = CurrentRowOnPrintablePage To MAXROWSPERPAGE - 1 Step 3
            Dim PipeNumber As Integer = -999 ' used to indicate a blank row
            AddRow(PipeNumber)
        Next
    End Sub
#End Region

#Region "Methods getting data from DataOutput and returning strings for spreadsheet"


    ''' <summary>
    ''' Downstream stagnation pressure for Pt, in gauge units (PSIG or BARG).
    ''' </summary>
    Private Function GetDownstreamPressure(ByRef PipeNumber As Integer) As String
        Return GetDataFromOutput(PipeNumber, PipeOutputParameters.OUT_PIPE_PD2, GetPressureUnits("Stagnation"))
    End Function

    ''' <summary>
    ''' Dynamic pressure for Pv, in PSID or BAR.
    ''' </summary>
    Private Function GetDynamicPressure(ByRef PipeNumber As Integer) As String
        Return GetDataFromOutput(PipeNumber, PipeOutputParameters.OUT_PIPE_PV, GetPressureUnits("Dynamic"))
    End Function

    ''' <summary>
    ''' Static downstream pressure for Pn, in gauge units.
    ''' </summary>
    Private Function GetStaticPressure(ByRef PipeNumber As Integer) As String
        Return GetDataFromOutput(PipeNumber, PipeOutputParameters.OUT_PIPE_P2, GetPressureUnits("Static"))
    End Function

    ''' <summary>
    ''' Friction gradient in PSI/FT or BAR/m, read by pipe number.
    ''' </summary>
    Private Function GetPressureLossByLength(PipeNumber As Integer) As String
        Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(CStr(PipeNumber), False))
        Return GetDataFromOutput(PipeNumber, PipeOutputParameters.OUT_PIPE_PF_EL, GetPressureUnits("Gradient"))
    End Function

    ''' <summary>
    ''' Reads the pipe's friction loss as PSI, formats it, converts it to the differential unit and
    ''' formats again. The SI figure therefore comes from the already rounded PSI value; for
    ''' example, 12.34567 PSI becomes 12.3 before conversion.
    ''' </summary>
    Private Function GetPressureLossThroughPipe(PipeNumber As Integer) As String
        '20180302 Begin - Fathom-171: Changed Gradient to Differential to correct NFPA PF cell from displaying Gradient in Save Report
        '#####################################################
        Dim ReturnValue As String = ""
        Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(CStr(PipeNumber), False))
        ReturnValue = FormatReturnValue(CStr(DP_PipeFriction(PipeIndex))) ' Fathom-175 Converting AW functions to module functions
        ReturnValue = CStr(ConvertPressure(CSng(ReturnValue), "PSI", GetPressureUnits("Differential"), -1))
        Return FormatReturnValue(ReturnValue)
        '#####################################################
        '20180302 End - Fathom-171
    End Function

    ''' <summary>
    ''' Same path as GetPressureLossThroughPipe but for the elevation change, and the converted
    ''' value is returned unformatted because AddRow formats it after adding the junction term.
    ''' </summary>
    Private Function GetPressureElevation(PipeNumber As Integer) As String
        Dim ReturnValue As String = ""
        Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(CStr(PipeNumber), False))
        ReturnValue = FormatReturnValue(CStr(DP_PipeHydro(PipeIndex))) ' Fathom-175 Converting AW functions to module functions
        ReturnValue = CStr(ConvertPressure(CSng(ReturnValue), "PSI", GetPressureUnits("Differential"), -1))
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Maps a pressure kind to unit text for the active system; a kind not listed falls out of both
    ''' Select blocks, and the function returns Nothing.
    ''' </summary>
    Private Function GetPressureUnits(ByRef Type As String)
        'Returns any base pressure output values as needed
        '20180228 Begin - Fathom-171
        '########################################################
        Select Case UnitsToUse
            Case "US"
                Select Case Type
                    Case "Differential"
                        Return "PSI"
                    Case "Static", "Stagnation"
                        Return "PSIG"
                    Case "Dynamic"
                        Return "PSID"
                    Case "Gradient"
                        Return "PSI/FT"
                End Select
            Case "SI"
                Select Case Type
                    Case "Differential"
                        Return "BAR"
                    Case "Static", "Stagnation"
                        Return "BARG"
                    Case "Dynamic"
                        Return "BAR"
                    Case "Gradient"
                        Return "BAR/m"
                End Select
        End Select
        '########################################################
        '20180228 End - Fathom-171
    End Function

    Private Function GetFlow(ByRef PipeNumber As Integer) As String

        ' Average flow, already formatted, in gal/min or liter/min.
        Dim ReturnValue = GetDataFromOutput(PipeNumber, PipeOutputParameters.OUT_PIPE_Q_AVG, GetFlowUnits())
        Return ReturnValue
    End Function

    Private Function GetFlowUnits()
        '20180306 Begin - Fathom-174 Return Correct Value 
        '########################################################
        Select Case UnitsToUse
            Case "US"
                Return "gal/min"
            Case "SI"
                Return "liter/min"
        End Select
        '########################################################
        '20180306 End - Fathom-174
    End Function

    ''' <summary>
    ''' The stored size text is returned as is; in the entry it sits above the inside diameter.
    ''' </summary>
    Private Function GetPipeSize(ByRef PipeNumber As Integer) As String
        Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(CStr(PipeNumber), False))
        Return PipeObj(PipeIndex).Size

    End Function

    Private Function GetPipeID(ByRef PipeNumber As Integer) As String
        Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(CStr(PipeNumber), False))
        Return PipeObj(PipeIndex).ID

    End Function


    Private Function GetPipeIDUnits() As String
        '20180319 Begin - Fathom-176 Returned Correct Value
        '######################################################
        Select Case UnitsToUse
            Case "US"
                Return "in"
            Case "SI"
                Return "mm"
        End Select
        '######################################################
        '20180319 End - Fathom-176
    End Function

    ''' <summary>
    ''' Number-and-name text for the pipe's downstream junction, printed in the nozzle column of the
    ''' entry.
    ''' </summary>
    Private Function GetDownstreamJunctionName(ByRef PipeNumber As Integer) As String
        Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(CStr(PipeNumber), False))
        Dim DownstreamJunctionIndex As Integer = PipeObj(PipeIndex).DownstreamJctIndex
        Return JctObj(DownstreamJunctionIndex).NumberAndName(True, 1, False)
    End Function
    Private Function GetDownstreamJunctionLabel(ByRef PipeNumber As Integer) As String
        Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(CStr(PipeNumber), False))
        Dim DownstreamJunctionIndex As Integer = PipeObj(PipeIndex).DownstreamJctIndex
        Return JctObj(DownstreamJunctionIndex).Name
    End Function
    ''' <summary>
    ''' LengthTotalFeet is in feet and is used directly for US; for SI it is scaled by
    ''' Convert_From_Feet("meters").
    ''' </summary>
    Private Function GetPipeLength(ByRef PipeNumber As Integer) As String
        Dim PipeLengthUnits As String
        Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(CStr(PipeNumber), False))
        Dim ReturnValue As String
        PipeLengthUnits = GetEquivPipeLengthUnits
        Select Case PipeLengthUnits
            Case "feet"
                ReturnValue = FormatReturnValue(CStr(PipeObj(PipeIndex).LengthTotalFeet))
            Case "meters"
                ReturnValue = FormatReturnValue(CStr(PipeObj(PipeIndex).LengthTotalFeet * UNITS.Convert_From_Feet(PipeLengthUnits)))
        End Select
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Same unit handling as GetPipeLength, applied to the pipe's total fittings equivalent length.
    ''' </summary>
    Private Function GetFittingsEquivLength(ByRef PipeNumber As Integer) As String
        Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(CStr(PipeNumber), False))
        Dim LengthUnits As String = "" '"feet" or "meters"
        Dim ReturnValue As String
        LengthUnits = GetEquivPipeLengthUnits()
        Select Case LengthUnits
            Case "feet"
                ReturnValue = FormatReturnValue(CStr(PipeObj(PipeIndex).PipeTotalEquivLengthFeet))
            Case "meters"
                ReturnValue = FormatReturnValue(CStr(PipeObj(PipeIndex).PipeTotalEquivLengthFeet * UNITS.Convert_From_Feet(LengthUnits)))
        End Select
        Return ReturnValue
    End Function

    Private Function GetEquivPipeLengthUnits() As String
        Select Case UnitsToUse
            Case "US"
                Return "feet"
            Case "SI"
                Return "meters"
        End Select

    End Function

    ''' <summary>
    ''' Any part that CDec can't parse counts as 0 instead of raising, so the sum still prints; e.g.
    ''' "12.5" and "3.2" give "15.7".
    ''' </summary>
    Private Function GetTotalEquivLength(PipeLength As String, FittingEquivLength As String) As String
        Dim PipeLengthDec As Decimal = 0
        Dim FittingsEquivLengthDec As Decimal = 0
        Dim ReturnValue As String = ""
        Try
            PipeLengthDec = CDec(PipeLength)
        Catch ex As Exception
        End Try
        Try
            FittingsEquivLengthDec = CDec(FittingEquivLength)
        Catch ex As Exception
        End Try
        ReturnValue = CStr(CDec(PipeLengthDec) + CDec(FittingsEquivLengthDec))
        Return FormatReturnValue(ReturnValue)
    End Function

#End Region

#Region "Get pipe output methods"
    ''' <summary>
    ''' The array is sized for every pipe, but only this pipe's slot is read. The value is converted
    ''' to Decimal, and anything Decimal can't hold, such as NaN, becomes 0 before formatting.
    ''' </summary>
    Private Function GetDataFromOutput(PipeNumber As Integer, PipeParameterToGet As PipeOutputParameters, PreferredUnits As String) As String
        Dim ReturnValue As String
        Dim Values(MaxPipeIndex) As Double
        Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(CStr(PipeNumber), False))
        Dim Value As Decimal = 0.0
        GetPipeOutputVars(Values, PipeParameterToGet, PreferredUnits, PipeIndex, False, True, -1, False, 3)
        Try
            Value = CDec(Values(PipeIndex))
        Catch ex As Exception
            Value = 0.0
        End Try

        ReturnValue = FormatReturnValue(CStr(Value))
        Return ReturnValue
    End Function

    ' 20180222 Begin - Fathom-159: Changed FormatReturnValue logic to round significant numbers to 3 decimal places instead of 2. Also updated logic to convert exponential notation to numbers that dont display any exponents. Fathom 10.0.1109.17235
    '20180301 Begin - Fathom-159: Changed return value in case of err = 0 to 0.0 just to be consistent and not worry about value returned by CDecimal
    '#################################################################################################################
    Private Function FormatReturnValue(ReturnValue As String) As String
        ' Picks the decimals from the count of digits before the point: divides by 10 until the
        ' absolute value is below 1, counting the steps, then scales back. Two or more digits give
        ' 1 decimal (123.456 becomes 123.5), one digit gives 2 (5.678 becomes 5.68), and values
        ' below 1 give 3 (0.04567 becomes 0.046).
        Dim DecimalPlacesWanted As Integer = 0
        ' Zero returns the CDecimalWrite form of "0.0" instead of taking the rounding path, which
        ' would give three decimals; the input must parse with CDbl, or an InvalidCastException is
        ' raised.
        If CDbl(ReturnValue) = 0 Then
            ReturnValue = CDecimalWrite("0.0")
            Return ReturnValue
        End If
        While Math.Abs(Common.CSingle(ReturnValue, False, False)) >= 1
            ReturnValue = CDbl(ReturnValue) / 10
            DecimalPlacesWanted += 1
        End While
        '20180228 Begin - Fathom-159: Added Order of operations to ensure code executes as intended and the correct value is returned. Fathom 10.0.1105.16144
        ReturnValue = CDbl(ReturnValue) * Math.Pow(10, CDbl(DecimalPlacesWanted))
        '20180228 End - Fathom-159
        Select Case DecimalPlacesWanted
            Case Is > 1 ' Make one decimal place
                ReturnValue = ReturnProperDecimalValue(1, ReturnValue)
            Case 1 'make two Decimal places
                ReturnValue = ReturnProperDecimalValue(2, ReturnValue)
            Case Else
                ReturnValue = ReturnProperDecimalValue(3, ReturnValue)
        End Select
        Return ReturnValue
    End Function
    '#################################################################################################################
    '20180222 End - Fathom-159
    '20180301 End - Fathom-159

    '20180228 Begin - Fathom-159: Added JunctionExitLossFactor to FittingsAndDevicesField variable assignment. Fathom 10.0.1105.16144
    '####################################################################################################################################
    Friend Sub GetUpstreamJunctionProperties(PipeNumber As Integer,
                                             ByRef UpstreamJunctionPressureLoss As String,
                                             ByRef UpstreamJunctionPressureLossGainDueToElevation As String,
                                             ByRef UpstreamJunctionEquivilentLength As String,
                                             ByRef UpstreamPressureLossByLength As String,
                                             ByRef UpstreamJunctionOutputPressure As String,
                                             ByRef FittingsAndDevicesField As String)
        ' Builds the fittings text for a pipe from its equivalent-length table and its upstream
        ' junction, and returns that junction's losses through the ByRef strings. Counts and
        ' totals are held as strings, and + with a numeric operand adds them as numbers.
        Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(CStr(PipeNumber), False))
        ' Each nonzero slot holds a fitting quantity: slots 1 to 3 go to the elbow lookup (45°,
        ' standard 90°, long-radius 90°), slot 4 to the tee lookup, and slots 5 to 7 to the valve
        ' lookup (butterfly, gate, swing check); slot 0 and any higher slot are ignored.
        Dim PipeEquvLengthTables As Single() = PipeObj(PipeIndex).PipeEquivLengthTableQuantities
        Dim PipeDiameter As Single = PipeObj(PipeIndex).ID
        Dim UpstreamJunctionIndex As Integer = PipeObj(PipeIndex).UpstreamJctIndex
        Dim NumberOfElbowsUpstream As String = "0"
        Dim NumberOfTeesUpstream As String = "0"
        Dim NumberOfBVUpstream As String = "0"
        Dim ElbowEquivUpstream As String = "0"
        Dim TeeEquivUpstream As String = "0"
        Dim BVValuesUpstream As String = "0"
        Dim NumberOfGVUpstream As String = "0"
        Dim GVValuesUpstream As String = "0"
        Dim NumberOfSCVUpstream As String = "0"
        Dim SCVValuesUpstream As String = "0"
        Dim JunctionTypeIndex As Integer = PipeObj(PipeIndex).UpstreamJctIndex
        Dim JunctionType As String = JctObj(JunctionTypeIndex).JctType
        ' Comes back already formatted, e.g. "0.0" when the junction adds no length, and gates the
        ' junction handling further down.
        UpstreamJunctionEquivilentLength = GetJctDataFromOutput(UpstreamJunctionIndex, JctOutputParameters.OUT_JCT_EQIV_LEN, GetEquivPipeLengthUnits())

        Dim ID As Single
        ' In SI the diameter passed to the lookups is scaled by Convert_To_Feet("mm") × 12;
        ' otherwise the stored ID is passed unchanged.
        If GetPipeIDUnits() = "mm" Then
            'Diameter is in inches, elbow data is in feet
            ID = PipeDiameter * UNITS.Convert_To_Feet("mm") * 12
        Else
            ID = PipeDiameter
        End If

        Dim Roughness As Single
        Dim Resistance As Single
        Dim EquivLengthFactor As Single
        ' Roughness comes from the pipe only when it is stored as a resistance coefficient and is
        ' nonzero; in every other case 120 is passed.
        If PipeObj(PipeIndex).RoughnessType = RoughnessMeasurementTypeEnum.ResistanceCoeff Then
            Roughness = PipeObj(PipeIndex).Roughness
            If Roughness = 0.0 Then
                Roughness = 120
            End If
        Else
            Roughness = 120
        End If
        FittingsAndDevicesField = ""
        ' For each nonzero quantity, the lookup leaves a per-fitting factor in EquivLengthFactor,
        ' and quantity × factor is added to that kind's total; e.g. 2 standard elbows with factor
        ' 5 add 2 to the elbow count and 10 to its total.
        For i As Integer = 0 To PipeObj(PipeIndex).PipeEquivLengthTableQuantities.Length - 1
            If PipeEquvLengthTables(i) <> 0.0 Then
                Select Case i
                    Case 1
                        EquivLengthLossTypeValues_Elbows(COMPDATA.SystemData.AltLossFactorMethod,
                                                         equivLengthLossTypeElbowEnum.equivLengthLossTypeElbow45,
                                                         ID,
                                                         Resistance,
                                                         EquivLengthFactor,
                                                         Roughness)


                        NumberOfElbowsUpstream = NumberOfElbowsUpstream + PipeEquvLengthTables(i)
                        ElbowEquivUpstream = ElbowEquivUpstream + PipeEquvLengthTables(i) * EquivLengthFactor
                    Case 2
                        EquivLengthLossTypeValues_Elbows(COMPDATA.SystemData.AltLossFactorMethod,
                                                         equivLengthLossTypeElbowEnum.equivLengthLossTypeElbow90Standard,
                                                         ID,
                                                         Resistance,
                                                         EquivLengthFactor,
                                                         Roughness)

                        NumberOfElbowsUpstream = NumberOfElbowsUpstream + PipeEquvLengthTables(i)
                        ElbowEquivUpstream = ElbowEquivUpstream + PipeEquvLengthTables(i) * EquivLengthFactor
                    Case 3
                        EquivLengthLossTypeValues_Elbows(COMPDATA.SystemData.AltLossFactorMethod,
                                                         equivLengthLossTypeElbowEnum.equivLengthLossTypeElbow90LR,
                                                         ID,
                                                         Resistance,
                                                         EquivLengthFactor,
                                                         Roughness)

                        NumberOfElbowsUpstream = NumberOfElbowsUpstream + PipeEquvLengthTables(i)
                        ElbowEquivUpstream = ElbowEquivUpstream + PipeEquvLengthTables(i) * EquivLengthFactor
                    Case 4
                        EquivLengthLossTypeValues_Tees(COMPDATA.SystemData.AltLossFactorMethod,
                                                       equivLengthLossTypeElbowEnum.equivLengthLossTypeElbow45,
                                                       ID,
                                                       Resistance,
                                                       EquivLengthFactor,
                                                       Roughness)

                        NumberOfTeesUpstream = NumberOfTeesUpstream + PipeEquvLengthTables(i)
                        TeeEquivUpstream = TeeEquivUpstream + PipeEquvLengthTables(i) * EquivLengthFactor
                    Case 5
                        EquivLengthLossTypeValues_Valves(COMPDATA.SystemData.AltLossFactorMethod,
                                                         equivLengthLossTypeValveEnum.equivLengthLossTypeValveButterfly,
                                                         ID,
                                                         Resistance,
                                                         EquivLengthFactor,
                                                         Roughness)


                        NumberOfBVUpstream = NumberOfBVUpstream + PipeEquvLengthTables(i)
                        BVValuesUpstream = BVValuesUpstream + PipeEquvLengthTables(i) * EquivLengthFactor
                    Case 6
                        EquivLengthLossTypeValues_Valves(COMPDATA.SystemData.AltLossFactorMethod,
                                                         equivLengthLossTypeValveEnum.equivLengthLossTypeValveGate,
                                                         ID,
                                                         Resistance,
                                                         EquivLengthFactor,
                                                         Roughness)

                        NumberOfGVUpstream = NumberOfGVUpstream + PipeEquvLengthTables(i)
                        GVValuesUpstream = GVValuesUpstream + PipeEquvLengthTables(i) * EquivLengthFactor
                    Case 7
                        EquivLengthLossTypeValues_Valves(COMPDATA.SystemData.AltLossFactorMethod,
                                                         equivLengthLossTypeValveEnum.equivLengthLossTypeValveSwingCheck,
                                                         ID,
                                                         Resistance,
                                                         EquivLengthFactor,
                                                         Roughness)


                        NumberOfSCVUpstream = NumberOfSCVUpstream + PipeEquvLengthTables(i)
                        SCVValuesUpstream = SCVValuesUpstream + PipeEquvLengthTables(i) * EquivLengthFactor
                End Select
            End If
        Next

        'Junction Equivilent Lengths

        If UpstreamJunctionEquivilentLength <> 0 Then
            ' A nonzero junction length joins the elbow or tee tally as one more fitting, or for a
            ' valve junction starts the text as "V=" plus the length; any other junction type adds
            ' nothing to the text.
            Select Case JunctionType
                Case JunctionTypeEnum.ELBOW
                    NumberOfElbowsUpstream = NumberOfElbowsUpstream + 1
                    ElbowEquivUpstream = ElbowEquivUpstream + Common.CSingle(UpstreamJunctionEquivilentLength, False, False)
                Case JunctionTypeEnum.TEE_AND_WYE
                    NumberOfTeesUpstream = NumberOfTeesUpstream + 1
                    TeeEquivUpstream = TeeEquivUpstream + Common.CSingle(UpstreamJunctionEquivilentLength, False, False)
                Case JunctionTypeEnum.VALVE
                    JunctionType = "V"
                    FittingsAndDevicesField = JunctionType & "=" & FormatReturnValue(UpstreamJunctionEquivilentLength)
            End Select

        Else
            'Do Nothing
        End If

        ' Each kind present adds a line of its own, in the fixed order E, T, BV, GV, SCV after any
        ' V line, and a count above one is prefixed, so 3 elbows totalling 12.5 read "3E=12.5".
        If NumberOfElbowsUpstream > 0 Then ' include a junction data
            If FittingsAndDevicesField <> "" Then
                FittingsAndDevicesField = FittingsAndDevicesField & vbCrLf
            End If
            If NumberOfElbowsUpstream = 1 Then
                FittingsAndDevicesField = FittingsAndDevicesField & "E=" & FormatReturnValue(ElbowEquivUpstream)
            Else
                FittingsAndDevicesField = FittingsAndDevicesField & NumberOfElbowsUpstream & "E=" & FormatReturnValue(ElbowEquivUpstream)
            End If
        End If

        If NumberOfTeesUpstream > 0 Then ' include a junction data
            If FittingsAndDevicesField <> "" Then
                FittingsAndDevicesField = FittingsAndDevicesField & vbCrLf
            End If
            If NumberOfTeesUpstream = 1 Then
                FittingsAndDevicesField = FittingsAndDevicesField & "T=" & FormatReturnValue(TeeEquivUpstream)
            Else
                FittingsAndDevicesField = FittingsAndDevicesField & NumberOfTeesUpstream & "T=" & FormatReturnValue(TeeEquivUpstream)
            End If
        End If


        If NumberOfBVUpstream > 0 Then
            If FittingsAndDevicesField <> "" Then
                FittingsAndDevicesField = FittingsAndDevicesField & vbCrLf
            End If
            If NumberOfBVUpstream = 1 Then
                FittingsAndDevicesField = FittingsAndDevicesField & "BV=" & FormatReturnValue(BVValuesUpstream)
            Else
                FittingsAndDevicesField = FittingsAndDevicesField & NumberOfBVUpstream & "BV=" & FormatReturnValue(BVValuesUpstream)
            End If
        End If


        If NumberOfGVUpstream > 0 Then
            If FittingsAndDevicesField <> "" Then
                FittingsAndDevicesField = FittingsAndDevicesField & vbCrLf
            End If
            If NumberOfGVUpstream = 1 Then
                FittingsAndDevicesField = FittingsAndDevicesField & "GV=" & FormatReturnValue(GVValuesUpstream)
            Else
                FittingsAndDevicesField = FittingsAndDevicesField & NumberOfGVUpstream & "GV=" & FormatReturnValue(GVValuesUpstream)
            End If
        End If


        If NumberOfSCVUpstream > 0 Then
            If FittingsAndDevicesField <> "" Then
                FittingsAndDevicesField = FittingsAndDevicesField & vbCrLf
            End If
            If NumberOfSCVUpstream = 1 Then
                FittingsAndDevicesField = FittingsAndDevicesField & "SCV=" & FormatReturnValue(SCVValuesUpstream)
            Else
                FittingsAndDevicesField = FittingsAndDevicesField & NumberOfSCVUpstream & "SCV=" & FormatReturnValue(SCVValuesUpstream)
            End If
        End If

        ' With a junction length present, the junction's elevation change and pressure loss are
        ' formatted as PSI, then converted to the differential unit. Otherwise every output,
        ' including the equivalent length itself, is set to "0"; the output-pressure slot is
        ' written only on that second branch.
        If UpstreamJunctionEquivilentLength <> 0 Then
            UpstreamJunctionPressureLossGainDueToElevation = ConvertPressure(CSng(FormatReturnValue(CStr(DP_JctHydro(UpstreamJunctionIndex)))), "PSI", GetPressureUnits("Differential"), -1)
            UpstreamPressureLossByLength = CStr(0)
            UpstreamJunctionPressureLoss = ConvertPressure(CSng(FormatReturnValue(CStr(DP_Jct(UpstreamJunctionIndex)))), "PSI", GetPressureUnits("Differential"), -1)
        Else
            UpstreamJunctionPressureLoss = CStr(0)
            UpstreamJunctionPressureLossGainDueToElevation = CStr(0)
            UpstreamJunctionEquivilentLength = CStr(0)
            UpstreamPressureLossByLength = CStr(0)
            UpstreamJunctionOutputPressure = CStr(0)
        End If

    End Sub
    '####################################################################################################################################
    '20180302 End - Fathom-159
    Private Function GetJctDataFromOutput(JctIndex As Integer, JctParameterToGet As JctOutputParameters, PreferredUnits As String) As String
        'Note: This Method is required because of the two-step layer between jctindex and element data after bypass flows have been accounted for.  
        Dim ReturnValue As String
        ' Same pattern as GetDataFromOutput, except that JctIndex indexes the values directly with
        ' no tag lookup.
        Dim Values(MaxJctIndex) As Double
        Dim Value As Decimal = 0.0
        GetJctOutputVars(Values, JctParameterToGet, PreferredUnits, JctIndex, True, -1, False, 3)
        Try
            Value = CDec(Values(JctIndex))
        Catch ex As Exception
            Value = 0.0
        End Try

        ReturnValue = FormatReturnValue(CStr(Value))
        Return ReturnValue
    End Function

#End Region

#Region "Return a Proper Decimal Value"
    ' 20180221 Begin - Fathom-159: Changed the formating logic to display results to 2 decimal places rather than 3 to match other cells. Fathom 10.0.1105.16144
    '###################################################################################################################
    Private Function ReturnProperDecimalValue(DecimalPlacesWanted As Integer, ReturnValue As String)
        ' Rounds to the given number of decimals and pads with zeros: scale by 10^n, round, scale
        ' back, append the decimal symbol and "0" if there is no symbol, then add zeros until n
        ' digits follow it. For example, 5.6 with n = 2 becomes 560, then 5.6, then "5.60"; 123
        ' with n = 1 becomes "123.0".
        Dim StringLenght As Integer = 0
        ReturnValue = CStr(CDbl(ReturnValue) * Math.Pow(10, CDbl(DecimalPlacesWanted)))
        ' The value passes through Single, which keeps about seven significant digits, and
        ' Math.Round's default rounds an exact half to the even neighbour.
        ReturnValue = CStr(Math.Round(Common.CSingle(ReturnValue, False, False)))
        ReturnValue = CStr(CDbl(ReturnValue) / Math.Pow(10, CDbl(DecimalPlacesWanted)))
        If Not ReturnValue.Contains(GetDecimalSymbol) Then
            ReturnValue = ReturnValue & GetDecimalSymbol() & "0"
        End If
        ' Zeros still needed after the decimal symbol; when the string already has n or more
        ' digits there, this is zero or negative, and nothing is appended.
        StringLenght = DecimalPlacesWanted - (ReturnValue.Length - (ReturnValue.IndexOf(GetDecimalSymbol()) + 1))
        If StringLenght = 0 Then
        Else
            For i As Integer = 0 To StringLenght - 1
                ReturnValue = ReturnValue & "0"
            Next
        End If
        Return ReturnValue
    End Function
    '###################################################################################################################
    '20180221 End - Fathom-159
#End Region
End Module
