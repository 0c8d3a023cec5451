''' <summary>The fluid dialogs' table helpers: text counts, grid sizing, clearing non-numbers, importing a data file.</summary>
Friend Module CommonStrings

    Friend Function CountCharacterOccurence(ByVal Text As String, ByVal Character As String) As Integer
        If String.IsNullOrEmpty(Text) Then Return 0
        Return (Text.Length - Text.Replace(Character, "").Length) \ Character.Length
    End Function

    ''' <summary>The text a cell shows in place of a flag value of GetSpecialOutputFlags, else the value.</summary>
    Friend Function GetSpecialOutputText(ByVal Value As Double) As String
        Return If(Value <= GetSpecialOutputFlags(0, True), "N/A", ToSTR(Value))
    End Function

End Module

Partial Module CommonControls

    ''' <summary>Clears each data cell of column Col (of row Row; -1 every data row) whose text is no number.</summary>
    Friend Sub RemoveNonNumericInGrid(ByVal Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Col As Integer, ByVal Row As Integer)
        For r As Integer = Grid.FixedRows To Grid.Rows - 1
            If (Row = -1 OrElse r = Row) AndAlso Grid.get_TextMatrix(r, Col) <> "" AndAlso Not IsNumeric(Grid.get_TextMatrix(r, Col)) Then Grid.set_TextMatrix(r, Col, "")
        Next
    End Sub

    ''' <summary>
    ''' Sizes the table to the largest number of data points the tables take
    ''' (GeneralPref.MaxDataPointsInTables) below its HeaderRows header rows, keeping every row in use.
    ''' </summary>
    Friend Sub SetGridMaxRows(ByVal Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal HeaderRows As Integer)
        Dim LastUsed As Integer = HeaderRows - 1
        For r As Integer = HeaderRows To Grid.Rows - 1
            For c As Integer = Grid.FixedCols To Grid.Cols - 1
                If Grid.get_TextMatrix(r, c) <> "" Then LastUsed = r
            Next
        Next
        Grid.Rows = Math.Max(HeaderRows + GeneralPref.MaxDataPointsInTables, LastUsed + 1)
    End Sub

    ''' <summary>Widens each column to its longest text (at least MinWidth characters, Margin pixels added).</summary>
    Friend Sub SizeGridGeneric(ByVal Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal MinWidth As Integer, ByVal Margin As Integer, ByVal Unused1 As Boolean, ByVal Unused2 As Boolean)
        Using g As System.Drawing.Graphics = Grid.CreateGraphics()
            For c As Integer = 0 To Grid.Cols - 1
                Dim Width As Single = g.MeasureString(New String("0"c, MinWidth), Grid.Font).Width
                For r As Integer = 0 To Grid.Rows - 1
                    For Each Line As String In Grid.get_TextMatrix(r, c).Split(CChar(vbLf))
                        Width = Math.Max(Width, g.MeasureString(Line, Grid.Font).Width)
                    Next
                Next
                Grid.set_ColWidth(c, CInt(Width) + Margin + 6)
            Next
        End Using
    End Sub

End Module

Partial Module JUNCTION

    ''' <summary>
    ''' Reads a data file into the grid from row FirstRow on (TopRow lines skipped, and the header
    ''' line when SkipHeader), NumCols fields a line into the columns from DestCol on, split by the
    ''' separator SepType (GetSepTypeCharacter). SourceCol is -1 when the file cannot be read, else
    ''' the first field read.
    ''' </summary>
    Friend Sub ImportRawDataFromFile(ByVal Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal FileName As String, ByVal TopRow As Integer, ByVal SepType As Integer, ByVal SkipHeader As Boolean, ByRef SourceCol As Integer, ByVal DestCol As Integer, ByVal Unused As Integer, ByVal FirstRow As Integer, ByVal NumCols As Integer)
        If FileName = "" OrElse Not IO.File.Exists(FileName) Then SourceCol = -1 : Exit Sub
        Dim Sep As String = GetSepTypeCharacter(SepType)
        Dim Lines As New List(Of String)(IO.File.ReadAllLines(FileName))
        Lines.RemoveRange(0, Math.Min(Lines.Count, TopRow + If(SkipHeader, 1, 0)))
        Lines.RemoveAll(Function(l) l.Trim = "")
        Grid.Rows = Math.Max(Grid.Rows, FirstRow + Lines.Count + 1)
        For i As Integer = 0 To Lines.Count - 1
            Dim Fields() As String = Lines(i).Trim.Split(New String() {Sep}, StringSplitOptions.RemoveEmptyEntries)
            For c As Integer = 0 To Math.Min(NumCols, Fields.Length) - 1
                Grid.set_TextMatrix(FirstRow + i, DestCol + c, Fields(c).Trim)
            Next
        Next
        SourceCol = 0
    End Sub

End Module
