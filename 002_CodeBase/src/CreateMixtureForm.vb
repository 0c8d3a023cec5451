' Lets the user either pick one database fluid or build a mixture of components, then adds the
' result as nodes to the opener's project fluid tree. ShowPureData and ShowMixtureData set
' mvarFormUsageType, which later decides what Help, OK and a list double-click do. The mixture is
' held twice: grid rows 1 to 10 show it in percent, and TempMixFluid.CPMixture(1..n) holds it as
' 0-1 fractions, with grid row r matching CPMixture(r). Add, remove, edit, ratio, set-as-remainder
' and import each update both sides. After each change UpdateTotalFraction re-sums the grid and
' enables OK and Export only when the total is 100 within 0.001; export and import use a single
' comma-separated line in a .cpt file.
Option Compare Text

Imports System.Math

''' <summary>
''' Dialog with two modes. In pure mode the user picks one database fluid. In mixture mode the user
''' builds a mixture of 2 to 10 components in GRD_Composition, and the result is written as a node
''' in the project fluid tree of the window that opened it (ProjectFluidsTree).
''' </summary>
Friend Class CreateMixtureForm
    ''' <summary>
    ''' The values match what ShowPureData (1) and ShowMixtureData (2) store in mvarFormUsageType,
    ''' which Help, OK and the list double-click compare against.
    ''' </summary>
    Friend Enum formusageEnum
        formusagePure = 1
        formusageMixture = 2
    End Enum

    ''' <summary>
    ''' Created on load for column 0 ascending; the column-click handler flips its order or moves it
    ''' to another column.
    ''' </summary>
    Private ColumnSorter As ListViewColumnSorter
    ''' <summary>
    ''' Set to -1 while the load handler runs and back to 0 when it finishes.
    ''' </summary>
    Friend Loading As Integer 
    ''' <summary>
    ''' Working mixture. Components live in CPMixture(1..CPNumFluidsInMixture) with fractions as 0-1
    ''' values, while the grid shows the same values times 100. The load handler replaces this
    ''' instance with a fresh one.
    ''' </summary>
    Friend TempMixFluid As New CFluid

    Friend RowOnFocus As Integer
    Friend ColOnFocus As Integer
    Friend EditMode As Boolean
    ''' <summary>The system-properties dialog that opened this form; Nothing when the viewer did.</summary>
    Friend FORM_SystemProperties As SystemPropertiesForm_Fathom

    ''' <summary>The project fluid tree the mixture is written to: the opener's.</summary>
    Private ReadOnly Property ProjectFluidsTree() As TreeView
        Get
            If FORM_SystemProperties IsNot Nothing Then Return FORM_SystemProperties.TVW_ProjectFluids
            Return MainForm.TVW_ProjectFluids
        End Get
    End Property

    ''' <summary>
    ''' Captured by SetupMixtureName at the end of load, after ShowMixtureData may have replaced the
    ''' default name.
    ''' </summary>
    Friend OriginalMixtureName As String
    ''' <summary>
    ''' Stays 0 until ShowPureData or ShowMixtureData runs. With 0, Help shows nothing and OK only
    ''' calls RemoveFluid before closing with OK.
    ''' </summary>
    Private mvarFormUsageType As Integer

    Friend DemoTorneviaFluids() As String

    ''' <summary>
    ''' ReDim(5) gives indexes 0 to 5, so six names; IsTorneviaDemoFluid reads this array and needs
    ''' it filled first.
    ''' </summary>
    Private Sub SetupDemoTorneviaFluids()
        ReDim DemoTorneviaFluids(5)
        DemoTorneviaFluids(0) = "air"
        DemoTorneviaFluids(1) = "helium"
        DemoTorneviaFluids(2) = "hydrogen"
        DemoTorneviaFluids(3) = "nitrogen"
        DemoTorneviaFluids(4) = "oxygen"
        DemoTorneviaFluids(5) = "water"
    End Sub

    ''' <summary>
    ''' Pure mode: loads every listed fluid (ShowLDB True), hides the fraction and mixture controls
    ''' and enables OK straight away, since one selected list item is all OK needs.
    ''' </summary>
    Friend Sub ShowPureData()
        If EXE_Mode Then On Error Resume Next
        Cursor.Current = Cursors.WaitCursor

        mvarFormUsageType = 1
        SetupMixtureForm(True)
        ' If the database still holds no fluids after the list load, stop here, leaving the
        ' mixture controls visible and the title and height unchanged.
        If Fluid.NumTorneviaFluids = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        GBX_MixtureProperties.Visible = False
        BTN_AddToMixture.Visible = False
        LBL_Fraction.Visible = False
        TXT_Fraction.Visible = False
        LBL_PercentSign_MassMole.Visible = False

        BTN_OK.Enabled = True
        Cursor.Current = Cursors.Default

        Me.Text = "Select Fluid"
        Me.Height = 351
    End Sub

    ''' <summary>
    ''' Resets the mixture name and rebuilds the fluid list. ShowLDB is passed on as LoadLDB, which
    ''' decides whether database indexes 601 to 755 are listed.
    ''' </summary>
    Friend Sub SetupMixtureForm(ByVal ShowLDB As Boolean)

        TXT_NewMixtureName.Text = GetNewMixtureDefaultName()
        LoadFluidsIntoList(LVW_AvailableFluids, ShowLDB)

        If Fluid.NumTorneviaFluids = 0 Then Exit Sub

    End Sub

    Private Function GetNewMixtureDefaultName() As String
        GetNewMixtureDefaultName = "New Mixture"
    End Function

    ''' <summary>
    ''' Rebuilds the columns and items from the TorneviaFluid table. Each item's Name is MixKey(0,
    ''' 0) followed by the fluid's database index. SysPropGetIR later reads that index back from the
    ''' Name, and BTN_Search looks items up by the same key.
    ''' </summary>
    Private Sub LoadFluidsIntoList(ByVal FluidList As ListView, Optional ByVal LoadLDB As Boolean = True)

        Dim i As Integer
        Dim FluidEntry As ListViewItem

        Try

            Cursor.Current = Cursors.WaitCursor

            With FluidList
                .Items.Clear()
                .Columns.Clear()
                .Columns.Add("Name", 150, HorizontalAlignment.Left)
                .Columns.Add("Synonym #1", 100, HorizontalAlignment.Left)
                .Columns.Add("Synonym #2", 100, HorizontalAlignment.Left)
                .Columns.Add("Formula", 50, HorizontalAlignment.Left)
                .Columns.Add("Structure", 125, HorizontalAlignment.Left)

                ' The status must be refreshed before it is read; only status 1 fills the list
                ' from the database.
                CheckTorneviaAvailability()

                If TorneviaStatus = 1 Then
                    ' Fluids are read from disk only on first use. If the table is still empty,
                    ' the method leaves with the columns in place and no items; Finally still
                    ' restores the cursor.
                    If NumTorneviaFluids = 0 Then
                        LoadTorneviaFluidsFromDisk()
                        If NumTorneviaFluids = 0 Then Exit Sub
                    End If

                    For i = 1 To NumTorneviaFluids
                        If Not String.IsNullOrWhiteSpace(TorneviaFluid(i).Name) Then
                            ' With LoadLDB False, indexes 601 through 755 are skipped: index 600
                            ' is listed, 601 and 755 are not, and 756 is listed again. Blank names
                            ' are skipped in every mode.
                            If LoadLDB Or (i <= 600 Or i > 755) Then

                                FluidEntry = New ListViewItem
                                FluidEntry.Text = TorneviaFluid(i).Name
                                FluidEntry.Name = MixKey(0, 0) & CStr(i)
                                With FluidEntry
                                    .SubItems.Add(TorneviaFluid(i).Synonym1)
                                    .SubItems.Add(TorneviaFluid(i).Synonym2)
                                    .SubItems.Add(TorneviaFluid(i).Formula)
                                    .SubItems.Add(TorneviaFluid(i).FluidStructure)
                                End With
                                .Items.Add(FluidEntry)
                            End If
                        End If
                    Next i
                Else
                    ' This placeholder has no key and no sub-items, and it becomes the selected
                    ' item below.
                    .Items.Add("No Tornevia Fluids Available")
                End If
            End With

            ' Pre-selecting the first row means pure-mode OK and Add have a selection even if the
            ' user clicks nothing.
            If FluidList.Items.Count > 0 Then FluidList.Items(0).Selected = True
            If FluidList.Enabled And FluidList.Visible Then FluidList.Focus()

        Catch ex As Exception
            ShowErrorMessage(ex, "CreateMixtureForm", "LoadFluidsIntoList")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Friend Function IsTorneviaDemoFluid(ByVal FluidText As String) As Boolean
        Dim i As Integer

        ' Only DemoType 1 or 3 limits the fluid set; every other type returns False.
        ' DemoTorneviaFluids must first be filled by SetupDemoTorneviaFluids.
        If DemoType <> 1 AndAlso DemoType <> 3 Then Return False

        ' The Tornevia demo program includes only the following fluids: air, helium, hydrogen, nitrogen, oxygen, and water.

        For i = 0 To DemoTorneviaFluids.Count - 1
            ' Option Compare Text makes this comparison case-insensitive, so " Water " trimmed to
            ' "Water" matches "water".
            If Trim(FluidText) = DemoTorneviaFluids(i) Then Return True
        Next i

        Return False

    End Function

    ''' <summary>
    ''' Walks column 1 from row 1 by moving CurrentCell, stops at the first empty name, and restores
    ''' the user's cell before returning on both paths. Option Compare Text makes the name match
    ''' case-insensitive.
    ''' </summary>
    Private Function FluidAlreadyInMixture(ByVal FluidName As String) As Boolean

        Dim InitialRow As Integer, InitialColumn As Integer

        With GRD_Composition
            ' Save selected cell to reselect later after doing a "Find".
            InitialRow = .CurrentCell.RowIndex
            InitialColumn = .CurrentCell.ColumnIndex

            ' Set cell to top-left and search for fluid starting at the top of the column.
            .CurrentCell = .Item(1, 1)

            ' With 12 rows the walk checks rows 1 to 10. On row 11, the total row, the next-row
            ' test fails and the loop ends without comparing the "Total (%)" label.
            Do While (Not IsNothing(.CurrentCell.Value) AndAlso _
                (.CurrentCell.RowIndex + 1 <= .RowCount - 1))
                If FluidName = .CurrentCell.Value Then
                    .CurrentCell = .Item(InitialColumn, InitialRow)
                    FluidAlreadyInMixture = True
                    Exit Function
                End If
                .CurrentCell = .Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex + 1)
            Loop

            .CurrentCell = .Item(InitialColumn, InitialRow)
        End With

        FluidAlreadyInMixture = False

    End Function

    ''' <summary>
    ''' Column 1 gets the width left over. For example, a grid 400 wide gives 400 - 25 - 100 - 20 =
    ''' 255.
    ''' </summary>
    Private Sub SizeGrid()

        With GRD_Composition
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Item(0, 0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Item(1, 0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Item(2, 0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(0).Width = 25   'Increase the width of the number columm.
            .Columns(2).Width = 100
            .Columns(1).Width = .Width - .Columns(0).Width - .Columns(2).Width - 20
        End With
    End Sub

    ''' <summary>
    ''' Only component rows 1 to Count-2 are blanked, so the header row and the "Total (%)" label
    ''' survive. TempMixFluid is not touched; callers clear it themselves where needed.
    ''' </summary>
    Private Sub ClearGrid()
        ' This function clears all cells except for the heading row.
        With GRD_Composition
            Dim i As Integer
            For i = 1 To .Rows.Count - 2
                .Item(1, i).Value = Nothing  'Component.
                .Item(2, i).Value = Nothing  'Percent.
            Next i

            .Item(2, .Rows.Count - 1).Value = 0 'Total mass.
            .CurrentCell = .Item(1, 1)
        End With
        TXT_Fraction.Clear()
    End Sub

    ''' <summary>
    ''' Sums column 2 over consecutive named rows, stopping at the first empty name, so entries
    ''' below a gap are not counted. It also enables or disables OK and Export as a side effect. The
    ''' result is returned but not written to the total cell; each caller does that.
    ''' </summary>
    Private Function UpdateTotalFraction() As Single
        ' Calculate the total percent in the grid.

        Dim totlmasspercent As Single = 0
        Dim i As Integer

        With GRD_Composition
            For i = 1 To .RowCount - 2
                If Len(.Item(1, i).Value) > 0 Then
                    totlmasspercent = totlmasspercent + CSingle(.Item(2, i).Value, False, False)
                Else

                    Exit For
                End If
            Next

            ' The tolerance allows float rounding. Three rows of 33.33333 total 99.99999, which is
            ' within 0.001 of 100, so OK is enabled.
            If Abs(CSingle(totlmasspercent, False, False) - 100) < 0.001 Then
                BTN_OK.Enabled = True
                BTN_ExportMixture.Enabled = True
            Else
                BTN_OK.Enabled = False
                BTN_ExportMixture.Enabled = False
            End If
        End With
        UpdateTotalFraction = totlmasspercent
    End Function
    
    ''' <summary>
    ''' Rebuilds the grid and TempMixFluid from the children of the tree's first root node. Child
    ''' i-1 becomes grid row i and CPMixture(i).
    ''' </summary>
    Friend Sub SetupEditMixtures()

        Dim NewNode As System.Windows.Forms.TreeNode 
        Dim PFluidNode As System.Windows.Forms.TreeNode 

        Dim i As Integer

        ' Clear mixture builder grid.
        ClearGrid()
        ' Reset before components are appended, so the mixture starts from a known index and
        ' number.
        TempMixFluid.CPFluid_IR = 0
        TempMixFluid.CPMixtureNumber = 1

        With GRD_Composition
            PFluidNode = ProjectFluidsTree.Nodes(0)
            For i = 1 To PFluidNode.Nodes.Count
                NewNode = PFluidNode.Nodes(i - 1)
                TempMixFluid.AddMixtureItem()
                With TempMixFluid.CPMixture(i)
                    ' Tree node text carries a "(nn%)" suffix that is removed here. Row i of the
                    ' grid corresponds to CPMixture(i).
                    .FluidName = RemoveEndParentheticalString(NewNode.Text)
                    ' The node key is written by OK as MixKey(2, n) followed by the fluid index,
                    ' and SysPropGetIR reads that index back.
                    .FluidIR = CInt(SysPropGetIR(NewNode.Name))
                    ' The Tag holds the 0-1 fraction written by OK. The grid shows it times 100,
                    ' so 0.25 appears as 25.
                    .MixtureFraction = CSingle(NewNode.Tag, False, False)
                    GRD_Composition.Item(1, i).Value = .FluidName
                    GRD_Composition.Item(2, i).Value = .MixtureFraction * 100
                End With
            Next
            ' The total row's value column shows the sum, and the call also updates the OK and
            ' Export buttons.
            .Item(2, .Rows.Count - 1).Value = UpdateTotalFraction
        End With
    End Sub

    ''' <summary>
    ''' Selecting the whole name lets the user's first keystroke replace the default text.
    ''' </summary>
    Friend Sub SetupMixtureName()

        If TXT_NewMixtureName.Enabled And TXT_NewMixtureName.Visible Then
            TXT_NewMixtureName.SelectionStart = 0
            TXT_NewMixtureName.SelectionLength = Len(TXT_NewMixtureName.Text)
            TXT_NewMixtureName.Focus()
        End If
        OriginalMixtureName = TXT_NewMixtureName.Text
    End Sub

    ''' <summary>
    ''' Mixture mode: lists fluids without indexes 601 to 755. If the tree already has a root node
    ''' with children, it loads them for editing, restores the mass or mole basis and takes the name
    ''' from WorkingFluidObj.
    ''' </summary>
    Friend Sub ShowMixtureData()
        If EXE_Mode Then On Error Resume Next
        Cursor.Current = Cursors.WaitCursor

        mvarFormUsageType = 2
        SetupMixtureForm(False)

        If Fluid.NumTorneviaFluids = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' Setup form based on existing mixtures if any.
        If ProjectFluidsTree.Nodes.Count > 0 AndAlso
            ProjectFluidsTree.Nodes(0).Nodes.Count > 0 Then
            SetupEditMixtures()

            ' MixtureBasis 1 checks Mass and 2 checks Mole. Any other value leaves the Mass option
            ' that the load handler set before this call.
            Select Case MixtureBasis                ' Set mass or mole basis (percent & fraction.)
                Case 1
                    OPT_MixtureBasis_Mass.Checked = True
                Case 2
                    OPT_MixtureBasis_Mole.Checked = True
            End Select

            TXT_NewMixtureName.Text = WorkingFluidObj.FluidName
        End If

        Cursor.Current = Cursors.Default

        Me.Text = "Specify Mixture"
        Me.Height = 727
    End Sub

    ''' <summary>
    ''' Order matters: the grid is built and TempMixFluid recreated before ShowMixtureData runs,
    ''' because that routine fills both.
    ''' </summary>
    Private Sub CreateMixtureForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If EXE_Mode Then On Error Resume Next
        Loading = -1
        EditMode = False

        SetFonts(Me)

        ColumnSorter = New ListViewColumnSorter(0, SortOrder.Ascending)
        LVW_AvailableFluids.ListViewItemSorter = ColumnSorter

        ' Setup composition grid with padded rows & appropriate format.
        With GRD_Composition
            ' 12 rows: row 0 is the header, rows 1 to 10 hold components and row 11 holds the
            ' total. This gives the ten-component ceiling that OK also checks.
            .ColumnCount = 3
            .RowCount = 12

            .Rows(0).ReadOnly = True
            .Columns(0).ReadOnly = True
            .Rows(0).DefaultCellStyle.BackColor = Color.LightGray
            .Columns(0).DefaultCellStyle.BackColor = Color.LightGray
            .Rows(0).DefaultCellStyle.ForeColor = Color.Black
            .Columns(0).DefaultCellStyle.ForeColor = Color.Black
            .Rows(0).DefaultCellStyle.SelectionBackColor = .Rows(0).DefaultCellStyle.BackColor
            .Columns(0).DefaultCellStyle.SelectionBackColor = .Columns(0).DefaultCellStyle.BackColor
            .Rows(0).DefaultCellStyle.SelectionForeColor = .Rows(0).DefaultCellStyle.ForeColor
            .Columns(0).DefaultCellStyle.SelectionForeColor = .Columns(0).DefaultCellStyle.ForeColor

            .CurrentCell = .Item(0, 0)
            Dim i As Integer
            ' Numbers the component rows 1 to 10 in the read-only column 0.
            For i = 1 To .Rows.Count - 2
                .Item(0, i).Value = CStr(i)
            Next

            .Item(1, 0).Value = "Components in Mixture"
            .Rows(.RowCount - 1).ReadOnly = True
            .Item(0, .RowCount - 1).Style.BackColor = Color.LightGray
            .Item(1, .RowCount - 1).Style.BackColor = Color.LightGray
            .Item(0, .RowCount - 1).Style.ForeColor = Color.Black
            .Item(1, .RowCount - 1).Style.ForeColor = Color.Black
            .Item(0, .RowCount - 1).Style.SelectionBackColor = .Item(0, .RowCount - 1).Style.BackColor
            .Item(1, .RowCount - 1).Style.SelectionBackColor = .Item(1, .RowCount - 1).Style.BackColor
            .Item(0, .RowCount - 1).Style.SelectionForeColor = .Item(0, .RowCount - 1).Style.ForeColor
            .Item(1, .RowCount - 1).Style.SelectionForeColor = .Item(1, .RowCount - 1).Style.ForeColor
            .Item(1, .RowCount - 1).Value = "Total (%)"
            .Item(1, .RowCount - 1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Item(2, .RowCount - 1).Value = 0
            ' Names are never typed; they come only from the list, import or SetupEditMixtures.
            ' Percent column 2 stays editable, and CellEndEdit handles those edits.
            .Columns(1).ReadOnly = True
        End With
        SizeGrid()

        OPT_MixtureBasis_Mass.Checked = True

        BTN_ExportMixture.Enabled = False

        TempMixFluid = New CFluid

        ' An opener that sets Tag to "mixture" gets mixture mode. The tag is cleared once it has
        ' been used.
        If Me.Tag = "mixture" Then
            ShowMixtureData()
            Me.Tag = Nothing
        End If

        SetupMixtureName()

        Cursor.Current = Cursors.Default
        Loading = 0
    End Sub

    ''' <summary>
    ''' Needs a fraction entry and a selected fluid, and rejects a fluid already in the grid. It
    ''' then validates the percent against 0 to 100, writes the first empty row and appends to
    ''' TempMixFluid. Row n stays matched to CPMixture(n) because rows are always filled from the
    ''' top.
    ''' </summary>
    Private Sub BTN_AddToMixture_Click() Handles BTN_AddToMixture.Click

        Dim tmpMixtureName As String
        Dim tmpFluidFraction As Single

        If TXT_Fraction.Text.Length = 0 Then
            Beep()
            Exit Sub
        End If

        With LVW_AvailableFluids
            If .SelectedItems.Count > 0 Then
                tmpMixtureName = .SelectedItems(0).Text
            Else
                Beep()
                Exit Sub
            End If
        End With

        If FluidAlreadyInMixture(tmpMixtureName) Then 'Do not add fluid if it exists in the mixture.
            Beep()
            MsgBox("This fluid has already been added to the project.", MsgBoxStyle.Exclamation, AFTAppName)
            Exit Sub
        End If


        ' Parsed before validation. If CheckParameterMagnitude sets Res False, nothing is added.
        tmpFluidFraction = CSingle(TXT_Fraction.Text, False, False)
        Dim Res As Boolean = True
        CheckParameterMagnitude(TXT_Fraction, "Fraction", 0.0#, 1, 100.0#, 0, Res)

        If Res = True Then

            With GRD_Composition
                Dim InitialRow As Integer = .CurrentCell.RowIndex
                Dim InitialColumn As Integer = .CurrentCell.ColumnIndex
                .CurrentCell = .Item(1, 1)

                ' Advances to the first empty name cell. When all ten rows are filled it stops on
                ' row 11, the total row, and the check below catches that: 11 + 1 > 11.
                Do While (Not IsNothing(.CurrentCell.Value) AndAlso _
                (.CurrentCell.RowIndex + 1 <= .RowCount - 1))
                    .CurrentCell = .Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex + 1)
                Loop

                If .CurrentCell.RowIndex + 1 > .RowCount - 1 Then  '  Prevent attempted add when maximum fluid limit is reached.
                    Beep()
                    MsgBox("The maximum number of mixtures fluids has " & _
                           "been reached. Cannot add any more fluids.", _
                           MsgBoxStyle.Information, AFTAppName)
                    .CurrentCell = .Item(InitialColumn, InitialRow)
                    Exit Sub
                End If

                .CurrentCell.Value = tmpMixtureName  '  Add component name to grid.
                .CurrentCell = .Item(2, .CurrentCell.RowIndex)
                .CurrentCell.Value = tmpFluidFraction  '  Add component mass percent to grid.

                With TempMixFluid
                    ' Add fluid to the mixture set.
                    .AddMixtureItem()
                    .CPMixture(.CPNumFluidsInMixture).FluidIR = CInt(SysPropGetIR(LVW_AvailableFluids.SelectedItems(0).Name))
                    .CPMixture(.CPNumFluidsInMixture).FluidName = tmpMixtureName
                    ' The typed percent is stored as a fraction, so entering 25 stores 0.25.
                    .CPMixture(.CPNumFluidsInMixture).MixtureFraction = CSingle(TXT_Fraction.Text, False, False) / 100.0!
                End With

                .CurrentCell = .Item(InitialColumn, InitialRow) ' Select current cell back to what it was before the Find operation.
            End With

            ' After the add, the fraction box suggests what is left. For example, with 40 entered
            ' the box shows 60; above 100 it shows 0.
            Dim totlmasspercent As Single = UpdateTotalFraction
            GRD_Composition.Item(2, GRD_Composition.Rows.Count - 1).Value = CStr(totlmasspercent) '  Display total mass %.

            If totlmasspercent <= 100 Then
                TXT_Fraction.Text = CStr(100 - UpdateTotalFraction)
            Else
                TXT_Fraction.Text = "0"
            End If
        End If
    End Sub

    Private Sub BTN_Cancel_Click() Handles BTN_Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes one line: mixture name, "Mass" or "Mole", component count, then a name, database
    ''' index and 0-1 fraction for each component. Example:
    ''' Blend,Mole,2,nitrogen,12,0.79,oxygen,34,0.21.
    ''' </summary>
    Private Sub BTN_ExportMixture_Click() Handles BTN_ExportMixture.Click

        Dim FoutSFD As New SaveFileDialog
        Dim RtnFromDlg As DialogResult
        Dim FoutNum As Integer
        Dim SFDExportFilePath As String
        Dim SFDExportMassMole As String
        Dim SFDExportMixture As String

        If EXE_Mode Then On Error Resume Next

        With FoutSFD
            .Title = "Export Tornevia Mixture"
            .Filter = "Tornevia Mixture Transfer (*.cpt)|*.cpt"
            .FilterIndex = 1
            .DefaultExt = "cpt"
            .FileName = TXT_NewMixtureName.Text & ".cpt"
        End With

        RtnFromDlg = FoutSFD.ShowDialog()

        ' Cancel leaves quietly; any other non-OK result shows an error message.
        If RtnFromDlg = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        If RtnFromDlg <> System.Windows.Forms.DialogResult.OK Then
            Beep()
            SFDExportFilePath = "An error occurred while saving to file."
            MsgBox(SFDExportFilePath, MsgBoxStyle.Exclamation, AFTAppName)
            Exit Sub
        End If

        FoutNum = FreeFile()
        FileOpen(FoutNum, FoutSFD.FileName, OpenMode.Output)

        If OPT_MixtureBasis_Mass.Checked Then
            SFDExportMassMole = "Mass"
        Else
            SFDExportMassMole = "Mole"
        End If

        ' RemoveFluidComma is given ChrW(21) for commas inside names, so commas in the line act
        ' only as field separators. Import reverses this with AddFluidComma.
        SFDExportMixture = RemoveFluidComma(TXT_NewMixtureName.Text, ChrW(21)) & "," & SFDExportMassMole & "," & TempMixFluid.CPNumFluidsInMixture

        With TempMixFluid
            Dim i As Integer
            ' Fractions come from TempMixFluid as 0-1 values, not from the percent column of the
            ' grid.
            For i = 1 To .CPNumFluidsInMixture
                SFDExportMixture = SFDExportMixture & "," & RemoveFluidComma(.CPMixture(i).FluidName, ChrW(21)) & "," & _
                .CPMixture(i).FluidIR & "," & .CPMixture(i).MixtureFraction
            Next i
        End With

        PrintLine(FoutNum, SFDExportMixture)
        FileClose(FoutNum)
    End Sub

    ''' <summary>
    ''' Any answer except Cancel clears the grid and the mixture data together, keeping both sides
    ''' empty and matched.
    ''' </summary>
    Private Sub BTN_ClearAllComponents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ClearAllComponents.Click
        If MsgBox("Clear all components in this mixture?", _
                  MsgBoxStyle.OkCancel + MsgBoxStyle.Question, _
                  AppName) <> MsgBoxResult.Cancel Then
            ClearGrid()
            BTN_OK.Enabled = False
            TempMixFluid.ClearAllMixtures()
        End If
    End Sub

    Private Sub BTN_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Help.Click

        ' No topic is shown while mvarFormUsageType is still 0.
        Select Case mvarFormUsageType
            Case formusageEnum.formusagePure
                Help.ShowHelp(Me, HelpFilePath, HelpNavigator.Topic, "Selecting_a_Tornevia_Fluid.html")
            Case formusageEnum.formusageMixture
                Help.ShowHelp(Me, HelpFilePath, HelpNavigator.Topic, "Creating_Liquid_and_Gas_Mixtures.html")
        End Select
    End Sub

    ''' <summary>
    ''' Reads the single-line format that export writes. Fields are consumed in order by the
    ''' Get*Data helpers, which advance pStart past each field.
    ''' </summary>
    Private Sub BTN_ImportMixture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ImportMixture.Click

        Dim FoutOFD As New OpenFileDialog

        Dim RtnFromDlg As DialogResult

        Dim FinNum As Integer
        Dim OFDImportFilePath As String
        Dim OFDImportMixture As String
        Dim pStart As Integer
        Dim OFDImportMixtureBasis As String
        Dim GetInt As Integer
        Dim GetStrg_FileError As Integer
        Dim OFDImportNumberOfFluids As Integer
        Dim OFDImportFluidName As String
        Dim OFDImportFluidIR As Integer
        Dim OFDImportFluidFraction As Single
        Dim NewMixTotalFraction As Single

        If EXE_Mode Then On Error Resume Next                                 'Handle any errors

        With FoutOFD
            .Title = "Import Tornevia Mixture"
            .Filter = "Tornevia Mixture Transfer (*.cpt)|*.cpt"
            .DefaultExt = ".cpt"
            .FilterIndex = 1
            .FileName = "*.cpt"
            .Multiselect = False              'Set to true when more files are imported.
        End With

        RtnFromDlg = FoutOFD.ShowDialog()                  'Have user inpur file name
        If RtnFromDlg = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

        If RtnFromDlg <> System.Windows.Forms.DialogResult.OK Then
            Beep()
            OFDImportFilePath = "An error occurred while opening the file."
            MsgBox(OFDImportFilePath, MsgBoxStyle.Exclamation, AFTAppName)
            Exit Sub
        End If

        With GRD_Composition
            ' A filled grid must be cleared first. If the user cancels the clear prompt, row 1
            ' still holds a name and the import stops.
            If .Item(1, 1).Value <> "" Then
                BTN_ClearAllComponents_Click(sender, e)
                If .Item(1, 1).Value <> "" Then
                    Exit Sub
                End If
            End If
        End With

        FinNum = FreeFile()                                   'Read in mixture from file
        FileOpen(FinNum, FoutOFD.FileName, OpenMode.Input)
        ' Outside EXE_Mode, a failure after the file is open jumps to ImportFileError, which
        ' closes the file and rethrows. In EXE_Mode, On Error Resume Next carries on instead.
        If Not EXE_Mode Then On Error GoTo ImportFileError
        OFDImportMixture = LineInput(FinNum)
        pStart = 1
        OFDImportFluidName = ""
        GetStrg_FileError = 0

        GetStringData(OFDImportMixture, pStart, 0, OFDImportFluidName, GetStrg_FileError)
        OFDImportFluidName = AddFluidComma(OFDImportFluidName)

        TXT_NewMixtureName.Text = OFDImportFluidName

        OFDImportMixtureBasis = ""                            'Get mixture fraction basis.
        GetStringData(OFDImportMixture, pStart, 0, OFDImportMixtureBasis, GetStrg_FileError)
        ' Accepts the word or its number: "Mass" or 1, "Mole" or 2. Option Compare Text also lets
        ' "mass" match. Anything else leaves the basis and the options as they were.
        If OFDImportMixtureBasis = "Mass" OrElse (Integer.TryParse(OFDImportMixtureBasis, GetInt) AndAlso GetInt = 1) Then
            MixtureBasis = DB_FLUID_FRACTION_MASS
            OPT_MixtureBasis_Mass.Checked = True
            GRD_Composition.Item(2, 0).Value = "Mass Fraction (%)"
            LBL_Fraction.Text = "Mass &Fraction:"
        ElseIf OFDImportMixtureBasis = "Mole" OrElse (Integer.TryParse(OFDImportMixtureBasis, GetInt) AndAlso GetInt = 2) Then
            MixtureBasis = DB_FLUID_FRACTION_MOLE
            OPT_MixtureBasis_Mole.Checked = True
            GRD_Composition.Item(2, 0).Value = "Mole Fraction (%)"
            LBL_Fraction.Text = "Mole &Fraction:"
        End If

        OFDImportNumberOfFluids = 0
        GetIntegerData(OFDImportMixture, pStart, 0, OFDImportNumberOfFluids, GetStrg_FileError)

        Dim i As Integer
        For i = 1 To OFDImportNumberOfFluids
            OFDImportFluidName = ""
            GetStringData(OFDImportMixture, pStart, 0, OFDImportFluidName, GetStrg_FileError)
            OFDImportFluidName = AddFluidComma(OFDImportFluidName)
            OFDImportFluidIR = 0
            GetIntegerData(OFDImportMixture, pStart, 0, OFDImportFluidIR, GetStrg_FileError)
            ' Each component must exist in the fluid list with that index and name. The first one
            ' that does not clears the grid and TempMixFluid and stops, so a partial import is
            ' never kept.
            If IsFluidInTorneviaList(LVW_AvailableFluids, OFDImportFluidIR, OFDImportFluidName) Then

                OFDImportFluidFraction = 0.0#
                GetSingleData(OFDImportMixture, pStart, 0, OFDImportFluidFraction, GetStrg_FileError)

                With GRD_Composition
                    .Item(1, i).Value = OFDImportFluidName
                    ' The file holds 0-1 fractions and the grid shows percent, so 0.79 becomes 79.
                    .Item(2, i).Value = OFDImportFluidFraction * 100
                End With

                With TempMixFluid
                    .AddMixtureItem()
                    .CPMixture(.CPNumFluidsInMixture).FluidIR = OFDImportFluidIR
                    .CPMixture(.CPNumFluidsInMixture).FluidName = OFDImportFluidName
                    .CPMixture(.CPNumFluidsInMixture).MixtureFraction = OFDImportFluidFraction
                End With
            Else                                                      'If file issue, reset and terminate.
                ClearGrid()
                TempMixFluid.ClearAllMixtures()
                FileClose(FinNum)
                Exit Sub
            End If
        Next i

        ' The total row and the suggested remainder are refreshed the same way as after an add.
        NewMixTotalFraction = UpdateTotalFraction   ' Calculate total mass percent.
        GRD_Composition.Item(2, GRD_Composition.Rows.Count - 1).Value = CStr(NewMixTotalFraction)

        If NewMixTotalFraction <= 100 Then
            TXT_Fraction.Text = CStr(100 - UpdateTotalFraction)
        Else
            TXT_Fraction.Text = "0"
        End If

        FileClose(FinNum)
        Exit Sub

' Reached only when On Error GoTo is active, that is, outside EXE_Mode.
ImportFileError:
        FileClose(FinNum)
        Throw Err.GetException()
    End Sub

    ''' <summary>
    ''' Refuses the header, the total row and rows missing a name or percent. It blanks the row,
    ''' shifts later rows up and then drops the matching CPMixture entry.
    ''' </summary>
    Private Sub BTN_RemoveComponent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_RemoveComponent.Click
        If EXE_Mode Then On Error Resume Next

        ' Save the current selected cell.
        ' Copy all rows in all fields one row up, starting at deleted row + 1.
        ' Call UpdateTotalFraction to recalculate percentage.

        With GRD_Composition
            If .CurrentCell.RowIndex = 0 OrElse .CurrentCell.RowIndex >= .Rows.Count - 1 Then
                Beep()
                Exit Sub
            End If

            If .Item(1, .CurrentCell.RowIndex).Value Is Nothing OrElse .Item(2, .CurrentCell.RowIndex).Value Is Nothing Then
                Beep()
                Exit Sub
            End If
        End With

        Dim rowtoremove As Integer = 0

        With GRD_Composition
            rowtoremove = .CurrentCell.RowIndex

            ' Clear the row to be removed.
            Dim j As Integer
            For j = 1 To .Columns.Count - 1
                .Item(j, rowtoremove).Value = Nothing
            Next j

            If rowtoremove <= TempMixFluid.CPNumFluidsInMixture Then
                Dim k As Integer
                ' Example with 3 components, removing row 2: k=2 copies row 3 into row 2, and k=3
                ' copies the empty row 4 into row 3, leaving rows 1 and 2 filled.
                For k = rowtoremove To TempMixFluid.CPNumFluidsInMixture
                    ' Row Count-2 is the last component row. Without this test, removing row 10
                    ' would copy the total row's label and sum into it.
                    If k + 1 <= .Rows.Count - 2 Then
                        .Item(1, k).Value = .Item(1, k + 1).Value
                        .Item(2, k).Value = .Item(2, k + 1).Value
                    Else
                        .Item(1, k).Value = Nothing
                        .Item(2, k).Value = Nothing
                    End If
                Next k
            End If
        End With

        With TempMixFluid
            If rowtoremove <= .CPNumFluidsInMixture Then
                ' Grid row r corresponds to CPMixture(r). This removal must come after the
                ' grid shift, which relies on the old count.
                .RemoveMixtureItem(rowtoremove)
            End If
        End With

        Dim totlmasspercent As Single = UpdateTotalFraction
        GRD_Composition.Item(2, GRD_Composition.Rows.Count - 1).Value = CStr(totlmasspercent) '  Display total mass %.

        If totlmasspercent <= 100 Then
            TXT_Fraction.Text = CStr(100 - UpdateTotalFraction)
        Else
            TXT_Fraction.Text = "0"
        End If

    End Sub

    ''' <summary>
    ''' On Error Resume Next covers the whole method because the node-adding loops below read
    ''' Err.Number. RemoveFluid runs before any new node is added.
    ''' </summary>
    Private Sub BTN_OK_Click() Handles BTN_OK.Click

        On Error Resume Next
        Dim ImportMixture As Boolean = EditMode

        Cursor.Current = Cursors.WaitCursor
        RemoveFluid()

        Select Case mvarFormUsageType
            Case formusageEnum.formusagePure
                Dim i As Integer 
                Dim MKey As String
                Dim node As System.Windows.Forms.TreeNode 
                
                If LVW_AvailableFluids.SelectedItems.Count = 0 Then
                    Cursor.Current = Cursors.Default
                    Beep()
                    Exit Sub
                End If

                i = 0
                ' Each pass clears Err.Number and retries with the next i. The loop ends on the
                ' first Add that raises no error. In pure mode the new node uses the list item's
                ' key and name.
                Do
                    Err.Number = 0
                    i = i + 1
                    MKey = MixKey(0, i)
                    node = ProjectFluidsTree.Nodes.Add(LVW_AvailableFluids.SelectedItems(0).Name, LVW_AvailableFluids.SelectedItems(0).Text)
                Loop While Err.Number <> 0

            Case formusageEnum.formusageMixture
                ' A mixture needs 2 to 10 components, matching the ten component rows of the grid.
                If TempMixFluid.CPNumFluidsInMixture <= 1 Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Mixture must have at least two components.", _
                        MsgBoxStyle.Information, AFTAppName)
                    Exit Sub
                End If

                If TempMixFluid.CPNumFluidsInMixture > 10 Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Tornevia can only handle mixtures with up to 10 components." & _
                        " You need to eliminate some of the components in this mixture.", _
                        MsgBoxStyle.Information, AFTAppName)
                    Exit Sub
                End If

                If OPT_MixtureBasis_Mass.Checked Then
                    MixtureBasis = DB_FLUID_FRACTION_MASS
                Else
                    MixtureBasis = DB_FLUID_FRACTION_MOLE
                End If

                With TempMixFluid
                    .FluidName = TXT_NewMixtureName.Text
                    .MixtureFractionType = MixtureBasis

                    Dim i As Integer
                    Dim MKey As String
                    Dim node As System.Windows.Forms.TreeNode 

                    i = 0
                    Do
                        Err.Number = 0
                        i = i + 1
                        ' Same retry pattern as pure mode. Here the key from MixKey(1, i) is used,
                        ' and the final i also feeds the child keys below.
                        MKey = MixKey(1, i)
                        node = ProjectFluidsTree.Nodes.Add(MKey, .FluidName & " " & MixString(True))
                    Loop While Err.Number <> 0

                    Dim j As Integer
                    Dim MixtureNode, MNKey As String
                    Dim NewNode As System.Windows.Forms.TreeNode 

                    For j = 1 To .CPNumFluidsInMixture
                        ' Child text is the name plus the percent, for example a 0.5 fraction
                        ' gives "nitrogen (50%)". SetupEditMixtures strips this suffix and reads
                        ' the fraction from Tag instead.
                        MixtureNode = .CPMixture(j).FluidName & " (" & CStr(100 * .CPMixture(j).MixtureFraction) & "%)"
                        ' The key ends with the fluid index so SysPropGetIR can recover it when
                        ' the mixture is edited again.
                        MNKey = MixKey(2, i) & CStr(.CPMixture(j).FluidIR)
                        NewNode = node.Nodes.Add(MNKey, MixtureNode)
                        NewNode.Tag = .CPMixture(j).MixtureFraction
                    Next j
                    node.Expand()
                End With
        End Select
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rescales the percents to total 100. For example, 30 and 20 (total 50) become 60 and 40. If
    ''' the total is zero, each named row gets an equal share instead.
    ''' </summary>
    Private Sub BTN_RatioFractions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_RatioFractions.Click
     
        ' Get the total mole percent value.
        ' Ratio each fraction to the total.

        Dim total As Single = UpdateTotalFraction
        Dim newfraction As Single = 0
        Dim i As Integer

        If total > 0 Then
            Dim initialRow As Integer
            Dim initialColumn As Integer
            With GRD_Composition
                initialRow = .CurrentCell.RowIndex
                initialColumn = .CurrentCell.ColumnIndex

                For i = 1 To .Rows.Count - 2
                    .CurrentCell = .Item(1, i)
                    ' Stops at the first empty name, the same rule UpdateTotalFraction uses.
                    If .CurrentCell.Value Is Nothing Then Exit For
                    .CurrentCell = .Item(2, .CurrentCell.RowIndex)
                    newfraction = 100 * CSingle(.CurrentCell.Value, False, False) / total
                    .CurrentCell.Value = newfraction
                    ' CPMixture is indexed by grid row, and the 0-1 fraction is the percent
                    ' divided by 100.
                    TempMixFluid.CPMixture(.CurrentCell.RowIndex).MixtureFraction = newfraction / 100

                Next i
                .CurrentCell = .Item(initialColumn, initialRow)

            End With
        Else
            Dim fluidcount As Integer = 0
            Dim initialRow As Integer
            Dim initialColumn As Integer

            With GRD_Composition
                initialRow = .CurrentCell.RowIndex
                initialColumn = .CurrentCell.ColumnIndex

                ' Set fluid number to 1.
                For i = 1 To .Rows.Count - 2
                    .CurrentCell = .Item(1, i)
                    If .CurrentCell.Value Is Nothing Then Exit For
                    fluidcount = fluidcount + 1
                Next i

                If fluidcount = 0 Then
                    TXT_Fraction.Text = "0"
                    Exit Sub
                End If

                ' With 3 components, 100 times "0.333…" gives about 33.33333 each. The total of
                ' 99.99999 is within the 0.001 tolerance, so OK is enabled.
                newfraction = CSng(100 * CStr(1 / fluidcount))

                For i = 1 To fluidcount
                    .CurrentCell = .Item(2, i)
                    .CurrentCell.Value = newfraction
                    TempMixFluid.CPMixture(.CurrentCell.RowIndex).MixtureFraction = newfraction / 100
                Next i

                .CurrentCell = .Item(initialColumn, initialRow)

            End With
        End If

        Dim totlmasspercent As Single = UpdateTotalFraction
        GRD_Composition.Item(2, GRD_Composition.Rows.Count - 1).Value = CStr(totlmasspercent)

        If totlmasspercent <= 100 Then
            TXT_Fraction.Text = CStr(100 - UpdateTotalFraction)
        Else
            TXT_Fraction.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Sets the selected component's percent to whatever makes the total 100. For example, with
    ''' others at 30 and 45 the selected row gets 25. It works from the name cell or the percent
    ''' cell because it switches to column 2 itself.
    ''' </summary>
    Private Sub BTN_SetAsRemainder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SetAsRemainder.Click

        If EXE_Mode Then On Error Resume Next

        ' If cell is empty or in the component column, then return.
        ' Save the current selected cell.
        ' Copy the remaining amount into current selected cell.
        ' Call UpdateTotalFraction to recalculate percentage.

        With GRD_Composition
            If .CurrentCell.Value Is Nothing OrElse _
               .CurrentCell.ColumnIndex = 0 OrElse _
               .CurrentCell.RowIndex = 0 OrElse _
               .CurrentCell.RowIndex >= .Rows.Count - 1 Then
                Beep()
                Exit Sub
            End If

            Dim initialRow As Integer = .CurrentCell.RowIndex
            Dim initialColumn As Integer = .CurrentCell.ColumnIndex

            .CurrentCell = .Item(2, .CurrentCell.RowIndex)
            ' The percent cell is cleared before the sum so that the row's old value is not
            ' counted in the total it is subtracted from.
            .CurrentCell.Value = Nothing
            Dim newfraction As Single = 100 - UpdateTotalFraction
            .CurrentCell.Value = newfraction
            TempMixFluid.CPMixture(.CurrentCell.RowIndex).MixtureFraction = newfraction / 100

            .CurrentCell = .Item(initialColumn, initialRow)
        End With

        Dim totlmasspercent As Single = UpdateTotalFraction
        GRD_Composition.Item(2, GRD_Composition.Rows.Count - 1).Value = CStr(totlmasspercent) '  Display total mass %.

        If totlmasspercent <= 100 Then
            TXT_Fraction.Text = CStr(100 - UpdateTotalFraction)
        Else
            TXT_Fraction.Text = "0"
        End If

    End Sub

    ''' <summary>
    ''' Asks for text and searches each list item case-insensitively, first its name and then the
    ''' synonym, formula and structure columns. Each item is added at most once, labelled with the
    ''' column that matched, and carries its database index. Choosing a result selects and scrolls
    ''' to that item in the list.
    ''' </summary>
    Private Sub BTN_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Search.Click

        Dim SearchDialog As New NameForm      'Get name
        Dim NameSearch As String
        Dim Ctr As Integer                    'Search results conter
        Dim SearchForm As SearchResultsForm
        Dim SearchResult As System.Windows.Forms.DialogResult 
        Dim NewFluidKey As String

        If EXE_Mode Then On Error Resume Next

        SearchDialog.Text = "Search Fluids"

        If SearchDialog.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

        NameSearch = SearchDialog.TXT_Name.Text

        Ctr = 0                               'Initialze search results counter
        SearchForm = New SearchResultsForm    'Define results form
        SearchForm.LST_Results.BindStart()

        With LVW_AvailableFluids
            Dim i As Integer
            For i = 0 To .Items.Count - 1
                If InStr(.Items(i).Text, NameSearch, CompareMethod.Text) > 0 Then
                    Ctr = Ctr + 1
                    SearchForm.LST_Results.AFTListAdd(.Items(i).Text, SysPropGetIR(.Items(i).Name))
                    ' An item already matched by name skips the sub-item check, so it is not
                    ' listed twice.
                    Continue For
                End If

                Dim j As Integer
                For j = 1 To .Columns.Count - 1
                    If InStr(.Items(i).SubItems(j).Text, NameSearch, CompareMethod.Text) > 0 Then
                        Ctr = Ctr + 1
                        SearchForm.LST_Results.AFTListAdd(.Items(i).SubItems(j).Text & " (" & .Items(i).Text & ")", SysPropGetIR(.Items(i).Name))
                        Exit For
                    End If
                Next j

            Next i
        End With

        SearchForm.LST_Results.BindEnd()

        If Ctr > 0 Then                       'Open results form
            With SearchForm
                SearchResult = .ShowDialog()

                If SearchResult = System.Windows.Forms.DialogResult.OK Then
                    ' The chosen result's index, prefixed as in LoadFluidsIntoList, rebuilds the
                    ' list item's key.
                    NewFluidKey = MixKey(0, 0) & .LST_Results.AFTListSelectedValue()
                    LVW_AvailableFluids.SelectedIndices.Clear()
                    LVW_AvailableFluids.Items(NewFluidKey).Selected = True
                    LVW_AvailableFluids.Items(NewFluidKey).EnsureVisible()
                    If LVW_AvailableFluids.Visible And LVW_AvailableFluids.Enabled Then LVW_AvailableFluids.Focus()
                End If
            End With
        Else
            MsgBox("Could not find any matches for " & Chr(34) & NameSearch & Chr(34) & ".", _
                 MsgBoxStyle.Information, AFTAppName)
        End If

    End Sub

    Private Sub LVW_AvailableFluids_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles LVW_AvailableFluids.ColumnClick

        ' Clicking the sorted column again reverses its order; clicking another column sorts it
        ' ascending.
        If e.Column = ColumnSorter.Column Then
            ' Reverse the current sort direction for this column.
            If ColumnSorter.SortOrder = SortOrder.Ascending Then
                ColumnSorter.SortOrder = SortOrder.Descending
            Else
                ColumnSorter.SortOrder = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            ColumnSorter.Column = e.Column
            ColumnSorter.SortOrder = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        LVW_AvailableFluids.Sort()

    End Sub

    ''' <summary>
    ''' A double-click means OK in pure mode, and Add in mixture mode when the Add button is
    ''' enabled.
    ''' </summary>
    Private Sub LVW_AvailableFluids_DoubleClick() Handles LVW_AvailableFluids.DoubleClick
        If mvarFormUsageType = formusageEnum.formusagePure Then
            BTN_OK_Click()
        ElseIf BTN_AddToMixture.Enabled = True Then
            BTN_AddToMixture_Click()
        End If
    End Sub

    Private Sub TXT_NewMixtureName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_NewMixtureName.TextChanged
        ' Keeps the working mixture's name in step with the text box; OK sets it again before
        ' writing nodes.
        TempMixFluid.FluidName = TXT_NewMixtureName.Text
    End Sub

    ''' <summary>
    ''' Both options route here, so the grid header and the fraction label always follow the checked
    ''' option. MixtureBasis itself changes only on OK or import.
    ''' </summary>
    Private Sub OPT_MixtureBasis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_MixtureBasis_Mole.CheckedChanged, OPT_MixtureBasis_Mass.CheckedChanged
        With GRD_Composition
            If OPT_MixtureBasis_Mass.Checked Then
                .Item(2, 0).Value = "Mass Fraction (%)"
                LBL_Fraction.Text = "Mass &Fraction:"
            Else
                .Item(2, 0).Value = "Mole Fraction (%)"
                LBL_Fraction.Text = "Mole &Fraction:"
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks an edited percent. An empty or zero entry counts as 0, and an entry outside 0 to 100
    ''' is replaced with 1. The total, the remainder and the matching CPMixture fraction are then
    ''' refreshed.
    ''' </summary>
    Private Sub GRD_Composition_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GRD_Composition.CellEndEdit
        If EXE_Mode Then On Error Resume Next

        Dim rowtomodify As Integer = 0
        Dim newFraction As Single = 0

        ' If cell value is nothing or cell value is changed to zero, then set mole percent to zero.
        ' Else pass the string to mole percent and mole suffix in case non-numeric entry was entered.
        ' Check to see if mole is valid.  If not, then re-enter current value.
        ' Transfer new cell value to view mole percent and suffix.
        ' If edit is valid, update total and put in total row.  Disable ok button if it is above 100%.  Adjust remaining percent.

        With GRD_Composition
            ' Rows beyond the current component count have no CPMixture entry; for example, with 3
            ' components an edit on row 5 is ignored.
            If .CurrentCell.RowIndex > TempMixFluid.CPNumFluidsInMixture Then Exit Sub

            If .CurrentCell.Value Is Nothing OrElse _
                CSingle(.CurrentCell.Value, False, False) = 0 Then
                newFraction = 0
            Else
                newFraction = CSingle(.CurrentCell.Value, False, False)
                Dim oldFraction As Single = 1
                ' TXT_Check is used only so that CheckParameterMagnitude can test the cell's text
                ' like any other text box.
                TXT_Check.Text = .CurrentCell.Value
                Dim res As Boolean = True
                CheckParameterMagnitude(TXT_Check, "Mixture Fraction", 0.0#, 1, 100.0#, 0, res)
                If Not res Then
                    ' A rejected entry is overwritten with 1, and that value then goes into the
                    ' total and TempMixFluid below.
                    .CurrentCell.Value = oldFraction
                    newFraction = oldFraction
                End If
            End If

            ' Writes the checked value back into the cell the edit event reports.
            .Item(e.ColumnIndex, e.RowIndex).Value = .CurrentCell.Value

        End With

        Dim totlmasspercent As Single = UpdateTotalFraction
        ' Grid row r maps to CPMixture(r); the percent is stored divided by 100.
        TempMixFluid.CPMixture(GRD_Composition.CurrentCell.RowIndex).MixtureFraction = newFraction / 100
        GRD_Composition.Item(2, GRD_Composition.Rows.Count - 1).Value = CStr(totlmasspercent)

        If totlmasspercent <= 100 Then
            ' The remainder is shown for the next add; for example, a total of 85 shows 15.
            TXT_Fraction.Text = CStr(100 - totlmasspercent)
        Else
            TXT_Fraction.Text = "0"
        End If

    End Sub
End Class
