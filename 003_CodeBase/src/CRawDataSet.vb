''' <summary>
''' A table of X values against one or more groups of Y values, kept in user units (XUnits,
''' YUnits(group)), with the objects that refer to it: object tag, scenario number and object type
''' per reference. Rows and groups are 1-based; a new table has one group. SetupArraysInSolverUnits fills the solver copies,
''' in the base units of each value's unit family.
''' </summary>
Friend Class CRawDataSet

    Public RefKey As String = ""
    Public RefObjType As Integer
    Public CurveType As Integer
    Public XUnits As String = "None"
    Public HeaderColumnNames As New List(Of String)

    Private mvarNumYGroups As Integer = 1
    Private mvarYUnits() As String = {"None", "None"}
    Private mvarYDataVaries(1) As Boolean
    Private mvarX As New List(Of Single)
    Private mvarY As New List(Of Single())
    Private mvarXSolver() As Single
    Private mvarYSolver(,) As Single
    Private mvarLastRow As Integer

    Private mvarRefObj As New List(Of Integer)
    Private mvarRefScenario As New List(Of Integer)

    Public ReadOnly Property NumDataPoints() As Integer
        Get
            Return mvarX.Count
        End Get
    End Property

    Public ReadOnly Property NumYGroups() As Integer
        Get
            Return mvarNumYGroups
        End Get
    End Property

    Public Property YUnits(ByVal Group As Integer) As String
        Get
            Return mvarYUnits(Group)
        End Get
        Set(value As String)
            mvarYUnits(Group) = value
        End Set
    End Property

    Public Property YDataVaries(ByVal Group As Integer) As Boolean
        Get
            Return mvarYDataVaries(Group)
        End Get
        Set(value As Boolean)
            mvarYDataVaries(Group) = value
        End Set
    End Property

    Public Property XValue(ByVal Row As Integer) As Single
        Get
            Return mvarX(Row - 1)
        End Get
        Set(value As Single)
            mvarX(Row - 1) = value
        End Set
    End Property

    Public Property YValue(ByVal Row As Integer, ByVal Group As Integer) As Single
        Get
            Return mvarY(Row - 1)(Group)
        End Get
        Set(value As Single)
            mvarY(Row - 1)(Group) = value
        End Set
    End Property

    Public ReadOnly Property XValueSolverUnits(ByVal Row As Integer) As Single
        Get
            Return mvarXSolver(Row)
        End Get
    End Property

    Public ReadOnly Property YValueSolverUnits(ByVal Row As Integer, ByVal Group As Integer) As Single
        Get
            Return mvarYSolver(Row, Group)
        End Get
    End Property

    ''' <summary>
    ''' Sets the number of Y groups, keeping the units and values of the groups that stay.
    ''' </summary>
    Public Sub ResetNumYGroups(ByVal NumGroups As Integer)
        mvarNumYGroups = NumGroups
        Dim OldCount As Integer = mvarYUnits.Length
        ReDim Preserve mvarYUnits(NumGroups)
        ReDim Preserve mvarYDataVaries(NumGroups)
        For i As Integer = OldCount To NumGroups
            mvarYUnits(i) = "None"
        Next
        For Row As Integer = 0 To mvarY.Count - 1
            Dim Values() As Single = mvarY(Row)
            ReDim Preserve Values(NumGroups)
            mvarY(Row) = Values
        Next
    End Sub

    ''' <summary>
    ''' Puts Y of group Group at row Row and returns that row: a Row above 0 names the row, -1 the
    ''' row last added, and any other value adds a new row with X.
    ''' </summary>
    Public Function AddXYData(ByVal X As Single, ByVal Y As Single, ByVal Group As Integer, ByVal Row As Integer, ByVal Unused As Boolean) As Integer
        If Group > mvarNumYGroups Then ResetNumYGroups(Group)
        If Row = -1 Then Row = mvarLastRow
        If Row < 1 OrElse Row > mvarX.Count Then
            mvarX.Add(X)
            Dim Values(mvarNumYGroups) As Single
            mvarY.Add(Values)
            Row = mvarX.Count
        End If
        mvarY(Row - 1)(Group) = Y
        mvarLastRow = Row
        Return Row
    End Function

    Public Sub ClearAllXYData()
        mvarX.Clear()
        mvarY.Clear()
        mvarLastRow = 0
    End Sub

    Public Function GetMinXValue() As Single
        Return If(mvarX.Count = 0, 0, mvarX.Min())
    End Function

    Public Function GetMinYValue(ByVal Group As Integer) As Single
        Return If(mvarY.Count = 0, 0, mvarY.Min(Function(v) v(Group)))
    End Function

    ''' <summary>
    ''' Linear interpolation of group Group at X over the rows in their order. Outside the table the
    ''' end value is kept, or the end segment extended when Extrapolate is set.
    ''' </summary>
    Public Function GetInterpolatedValue(ByVal X As Single, ByVal Group As Integer, ByVal UserUnits As Boolean, ByVal Extrapolate As Boolean, ByVal Unused As Integer) As Single
        Dim n As Integer = mvarX.Count
        If n = 0 Then Return 0
        If n = 1 Then Return YAt(0, Group, UserUnits)
        Dim i As Integer = 1
        Do While i < n - 1 AndAlso X > XAt(i, UserUnits)
            i += 1
        Loop
        Dim x0 As Single = XAt(i - 1, UserUnits), x1 As Single = XAt(i, UserUnits)
        If Not Extrapolate Then
            If X <= Math.Min(x0, x1) AndAlso i = 1 Then Return YAt(0, Group, UserUnits)
            If X >= Math.Max(x0, x1) AndAlso i = n - 1 Then Return YAt(n - 1, Group, UserUnits)
        End If
        If x1 = x0 Then Return YAt(i, Group, UserUnits)
        Return YAt(i - 1, Group, UserUnits) + (X - x0) * (YAt(i, Group, UserUnits) - YAt(i - 1, Group, UserUnits)) / (x1 - x0)
    End Function

    Private Function XAt(ByVal Index As Integer, ByVal UserUnits As Boolean) As Single
        Return If(UserUnits, mvarX(Index), mvarXSolver(Index + 1))
    End Function

    Private Function YAt(ByVal Index As Integer, ByVal Group As Integer, ByVal UserUnits As Boolean) As Single
        Return If(UserUnits, mvarY(Index)(Group), mvarYSolver(Index + 1, Group))
    End Function

    ''' <summary>
    ''' Fills the solver copies: X and each Y group converted to the base units of their unit
    ''' family (a head gradient to ft/ft). A family of -1 is looked up from the units name; units of no family stay as given.
    ''' </summary>
    Public Sub SetupArraysInSolverUnits(Optional ByVal XFamily As Integer = -1, Optional ByVal YFamily As Integer = -1, Optional ByVal Unused As Integer = -1)
        Dim n As Integer = mvarX.Count
        ReDim mvarXSolver(n)
        ReDim mvarYSolver(n, mvarNumYGroups)
        For Row As Integer = 1 To n
            mvarXSolver(Row) = ToSolverUnits(mvarX(Row - 1), XFamily, XUnits)
            For Group As Integer = 1 To mvarNumYGroups
                mvarYSolver(Row, Group) = ToSolverUnits(mvarY(Row - 1)(Group), YFamily, mvarYUnits(Group))
            Next
        Next
    End Sub

    Private Function ToSolverUnits(ByVal Value As Single, ByVal Family As Integer, ByVal FromUnits As String) As Single
        If Family < 0 Then Family = GetUnitFamilyIndexFromUnitName(FromUnits)
        If Family < 0 Then Return Value
        ' The solver takes a head gradient as a plain ratio (ft/ft), not in its family's base unit.
        If Family = UNIT_TYPE_HEAD_GRADIENT Then Return CSng(Value * Convert_To_FtPerFt(FromUnits))
        Return CSng(ConvertValue(Value, Family, FromUnits, UnitFamily(Family).BaseUnit))
    End Function

    ''' <summary>
    ''' The table as text, lines joined by CRLF: a header line of the column names and units when WithHeader is
    ''' set, then one line a row, the fields joined by the separator of SepType.
    ''' </summary>
    Public Function DataList(ByRef NumCols As Integer, ByVal WithHeader As Boolean, ByVal SepType As sepTypeEnum, ByVal WithUnits As Boolean, ByVal Unused1 As Boolean, ByVal Unused2 As Boolean) As String
        Dim Sep As String = GetSepTypeCharacter(SepType)
        Dim Lines As New List(Of String)
        NumCols = mvarNumYGroups + 1
        If WithHeader Then
            Dim Head As New List(Of String)
            For Col As Integer = 0 To mvarNumYGroups
                Dim Name As String = If(Col < HeaderColumnNames.Count, HeaderColumnNames(Col), If(Col = 0, "X", "Y" & Col))
                Dim Unit As String = If(Col = 0, XUnits, mvarYUnits(Col))
                Head.Add(If(WithUnits, Name & " (" & Unit & ")", Name))
            Next
            Lines.Add(String.Join(Sep, Head))
        End If
        For Row As Integer = 0 To mvarX.Count - 1
            Dim Fields As New List(Of String) From {ToSTR(mvarX(Row))}
            For Group As Integer = 1 To mvarNumYGroups
                Fields.Add(ToSTR(mvarY(Row)(Group)))
            Next
            Lines.Add(String.Join(Sep, Fields))
        Next
        Return String.Join(vbCrLf, Lines)
    End Function

    ''' <summary>
    ''' The set as one comma separated group: [key,] curve type, X units, number of Y groups, each
    ''' group's units and varies flag, number of rows, then each row's X and Y values.
    ''' ParseDataSetData reads the same group back.
    ''' </summary>
    Public Function BuildDataSetData(Optional ByVal IncludeKey As Boolean = False) As String
        Dim s As New System.Text.StringBuilder
        If IncludeKey Then s.Append(RemoveFluidComma(RefKey) & ",")
        s.Append(CDecimalWrite(CurveType) & "," & XUnits.Trim & "," & CDecimalWrite(mvarNumYGroups))
        For Group As Integer = 1 To mvarNumYGroups
            s.Append("," & mvarYUnits(Group).Trim & "," & CDecimalWrite(CInt(mvarYDataVaries(Group))))
        Next
        s.Append("," & CDecimalWrite(mvarX.Count))
        For Row As Integer = 0 To mvarX.Count - 1
            s.Append("," & CDecimalWrite(mvarX(Row)))
            For Group As Integer = 1 To mvarNumYGroups
                s.Append("," & CDecimalWrite(mvarY(Row)(Group)))
            Next
        Next
        Return s.ToString()
    End Function

    Public Sub ParseDataSetData(ByRef DataString As String, ByRef IPos As Integer, Optional ByVal IncludesKey As Boolean = False)
        Dim ErrFlag, NumGroups, NumRows, Flag As Integer
        Dim Text As String = ""
        Dim Value As Double
        Const Sep As Integer = sepTypeEnum.sepTypeComma
        If IncludesKey Then
            GetStringData(DataString, IPos, Sep, Text, ErrFlag)
            RefKey = AddFluidComma(Text)
        End If
        GetIntegerData(DataString, IPos, Sep, CurveType, ErrFlag)
        GetStringData(DataString, IPos, Sep, XUnits, ErrFlag)
        GetIntegerData(DataString, IPos, Sep, NumGroups, ErrFlag)
        ResetNumYGroups(NumGroups)
        For Group As Integer = 1 To NumGroups
            GetStringData(DataString, IPos, Sep, mvarYUnits(Group), ErrFlag)
            GetIntegerData(DataString, IPos, Sep, Flag, ErrFlag)
            mvarYDataVaries(Group) = (Flag <> 0)
        Next
        GetIntegerData(DataString, IPos, Sep, NumRows, ErrFlag)
        ClearAllXYData()
        For Row As Integer = 1 To NumRows
            GetSingleData(DataString, IPos, Sep, Value, ErrFlag)
            mvarX.Add(CSng(Value))
            Dim Values(NumGroups) As Single
            For Group As Integer = 1 To NumGroups
                GetSingleData(DataString, IPos, Sep, Value, ErrFlag)
                Values(Group) = CSng(Value)
            Next
            mvarY.Add(Values)
        Next
    End Sub

    ''' <summary>
    ''' Shows the rows in a grid below its fixed rows: X in the column before the Y groups, which
    ''' take the grid's last columns.
    ''' </summary>
    Public Sub LoadDataIntoGrid(ByVal Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        Dim XCol As Integer = Grid.Cols - mvarNumYGroups - 1
        If Grid.Rows < Grid.FixedRows + mvarX.Count + 1 Then Grid.Rows = Grid.FixedRows + mvarX.Count + 1
        For Row As Integer = 0 To mvarX.Count - 1
            Grid.set_TextMatrix(Grid.FixedRows + Row, XCol, ToSTR(mvarX(Row)))
            For Group As Integer = 1 To mvarNumYGroups
                Grid.set_TextMatrix(Grid.FixedRows + Row, XCol + Group, ToSTR(mvarY(Row)(Group)))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Takes the rows from FirstRow on whose X is a number (laid out as LoadDataIntoGrid shows
    ''' them); an empty Y reads as 0. With FindVaries set, YDataVaries tells for each group whether
    ''' its values differ.
    ''' </summary>
    Public Sub TransferDataFromGrid(ByVal Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal FirstRow As Integer, ByVal Unused1 As Integer, ByVal FindVaries As Integer, ByVal Unused2 As Integer)
        Dim XCol As Integer = Grid.Cols - mvarNumYGroups - 1
        ClearAllXYData()
        For Row As Integer = FirstRow To Grid.Rows - 1
            If Not IsNumeric(Grid.get_TextMatrix(Row, XCol)) Then Continue For
            mvarX.Add(CSng(Grid.get_TextMatrix(Row, XCol)))
            Dim Values(mvarNumYGroups) As Single
            For Group As Integer = 1 To mvarNumYGroups
                Dim Text As String = Grid.get_TextMatrix(Row, XCol + Group)
                If IsNumeric(Text) Then Values(Group) = CSng(Text)
            Next
            mvarY.Add(Values)
        Next
        If FindVaries = 0 Then Exit Sub
        For Group As Integer = 1 To mvarNumYGroups
            Dim g As Integer = Group
            mvarYDataVaries(Group) = mvarY.Exists(Function(v) v(g) <> mvarY(0)(g))
        Next
    End Sub

    ''' <summary>True when the other set's units or values differ from this one's.</summary>
    Public Function HasDataChanged(ByVal OtherSet As CRawDataSet) As Boolean
        Return OtherSet.BuildDataSetData(False) <> BuildDataSetData(False)
    End Function

    ''' <summary>Copies the key, units and values of the other set; the references stay.</summary>
    Public Sub CopyMeFrom(ByVal OtherSet As CRawDataSet)
        If OtherSet Is Nothing Then Exit Sub
        RefKey = OtherSet.RefKey
        RefObjType = OtherSet.RefObjType
        HeaderColumnNames = New List(Of String)(OtherSet.HeaderColumnNames)
        Dim IPos As Integer = 1
        ParseDataSetData(OtherSet.BuildDataSetData(False), IPos, False)
    End Sub

    '--- references: the objects (tag and scenario number) that use this set

    Public ReadOnly Property NumRefObjects() As Integer
        Get
            Return mvarRefObj.Count
        End Get
    End Property

    Public ReadOnly Property RefObj(ByVal Index As Integer) As Integer
        Get
            Return mvarRefObj(Index - 1)
        End Get
    End Property

    Public ReadOnly Property RefObjectScenarioNum(ByVal Index As Integer) As Integer
        Get
            Return mvarRefScenario(Index - 1)
        End Get
    End Property

    ''' <summary>Adds the reference unless it is there; returns its index.</summary>
    Public Function AddRefObj(ByVal ObjTag As Integer, ByVal ScenarioNum As Integer, ByVal ObjType As Integer) As Integer
        RefObjType = ObjType
        For i As Integer = 0 To mvarRefObj.Count - 1
            If mvarRefObj(i) = ObjTag AndAlso mvarRefScenario(i) = ScenarioNum Then Return i + 1
        Next
        mvarRefObj.Add(ObjTag)
        mvarRefScenario.Add(ScenarioNum)
        Return mvarRefObj.Count
    End Function

    Public Sub RemoveRefObj(ByVal ObjTag As Integer, ByVal ScenarioNum As Integer)
        For i As Integer = mvarRefObj.Count - 1 To 0 Step -1
            If mvarRefObj(i) = ObjTag AndAlso mvarRefScenario(i) = ScenarioNum Then
                mvarRefObj.RemoveAt(i)
                mvarRefScenario.RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>Removes the references of scenario ScenarioNum, or all of them for 0.</summary>
    Public Sub ClearAllReferences(ByVal ScenarioNum As Integer)
        For i As Integer = mvarRefObj.Count - 1 To 0 Step -1
            If ScenarioNum = 0 OrElse mvarRefScenario(i) = ScenarioNum Then
                mvarRefObj.RemoveAt(i)
                mvarRefScenario.RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>A scenario was deleted: its references go, those of later scenarios move down one.</summary>
    Public Sub DeleteAndShiftScenarioReferences(ByVal ScenarioNum As Integer)
        ClearAllReferences(ScenarioNum)
        For i As Integer = 0 To mvarRefScenario.Count - 1
            If mvarRefScenario(i) > ScenarioNum Then mvarRefScenario(i) -= 1
        Next
    End Sub

    ''' <summary>
    ''' The references as one line: key, object type, count, then each tag and scenario number
    ''' (only scenarios that were written when OnlyWrittenScenarios is set, i.e. those above 0).
    ''' </summary>
    Public Function BuildDataSetReference(ByVal OnlyWrittenScenarios As Boolean) As String
        Dim Pairs As New List(Of String)
        For i As Integer = 0 To mvarRefObj.Count - 1
            If Not OnlyWrittenScenarios OrElse mvarRefScenario(i) > 0 Then
                Pairs.Add(CDecimalWrite(mvarRefObj(i)) & "," & CDecimalWrite(mvarRefScenario(i)))
            End If
        Next
        Dim Line As String = RemoveFluidComma(RefKey) & "," & CDecimalWrite(RefObjType) & "," & CDecimalWrite(Pairs.Count)
        If Pairs.Count > 0 Then Line &= "," & String.Join(",", Pairs)
        Return Line
    End Function

    Public Sub ParseDataSetReferences(ByRef DataString As String, ByRef IPos As Integer)
        Dim ErrFlag, Count, Tag, Scen As Integer
        Dim Key As String = ""
        Const Sep As Integer = sepTypeEnum.sepTypeComma
        GetStringData(DataString, IPos, Sep, Key, ErrFlag)
        GetIntegerData(DataString, IPos, Sep, RefObjType, ErrFlag)
        GetIntegerData(DataString, IPos, Sep, Count, ErrFlag)
        For i As Integer = 1 To Count
            GetIntegerData(DataString, IPos, Sep, Tag, ErrFlag)
            GetIntegerData(DataString, IPos, Sep, Scen, ErrFlag)
            AddRefObj(Tag, Scen, RefObjType)
        Next
    End Sub

    Public Sub PrintRawDataReferences()
        Debug.Print(BuildDataSetReference(False))
    End Sub

End Class
