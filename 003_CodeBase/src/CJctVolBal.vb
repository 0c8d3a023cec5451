''' <summary>
''' Holds the junction-type data for a two-pipe volume balance junction: flags and limits set at
''' initialization, an ordered list of selected model-data parameter IDs, and a small list of
''' property-definition lines used for status reporting. The parameter list is a 1-based array
''' paired with a count; SetMDDefaults or TransferMDSettings fill it, SetJctTypeMDParam adds or
''' removes IDs, and MDParamIndex looks them up. MakeTempJctTypeMDSettings snapshots the list into
''' mvarMDStore so ResetJctTypeMDToTempSettings can later restore or discard it. For the property
''' list, GetPropertyDefinedString with -2 resets it, JctConnectionsOK appends a "Pipe Connections"
''' entry, and later GetPropertyDefinedString calls count or walk the entries.
''' </summary>
Friend Class CJctVolBal
    ''' <summary>
    ''' The setter also copies the value to JctObj(ParentJctIndex) when ParentJctIndex is positive;
    ''' with an index of zero or less, only the local field changes.
    ''' </summary>
    Public Property TransientSpecialCondition As Integer
        Get

            TransientSpecialCondition = mvarTransientSpecialCondition

        End Get
        Set(ByVal Value As Integer)

            mvarTransientSpecialCondition = Value

            If ParentJctIndex > 0 Then
                JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
            End If

        End Set
    End Property

    ''' <summary>
    ''' InitializeJctType sets this to -1, and while it stays -1 ChangeJctSpecificParams refuses any
    ''' change; otherwise only 0, 2 or 3 are accepted.
    ''' </summary>
    Public OptimizeFlag As Integer

    ''' <summary>
    ''' Count of valid entries in mvarMDParameters, which is used from index 1 and leaves index 0
    ''' unused.
    ''' </summary>
    Private mvarNumMDParameters As Integer
    Private mvarMDParameters() As Integer
    ''' <summary>
    ''' Snapshot of the parameter list made by MakeTempJctTypeMDSettings and read back by
    ''' ResetJctTypeMDToTempSettings.
    ''' </summary>
    Private mvarMDStore As CDynArray

    Public ReadOnly Property NumMDParams() As Integer

        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property
    ''' <summary>
    ''' An index outside 1..NumMDParams leaves the return unassigned, so the caller gets 0.
    ''' </summary>
    Default Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            ' In EXE_Mode, runtime errors are skipped instead of raised, so a failing step leaves
            ' default or partial values.
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only prmPipeOptLevel is recognized; any other parameter ID returns chngerrInvalidParamID and
    ''' changes nothing.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As COMPDATA.ChangeParamsEnum, ByRef ChangeCode As COMPDATA.ChangeCodeEnum,
                 ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String) As COMPDATA.ChangeObjErrorEnum
        If EXE_Mode Then On Error Resume Next

        Dim tmpError As COMPDATA.ChangeObjErrorEnum, tmpIExisting As Integer

        tmpError = COMPDATA.ChangeObjErrorEnum.chngerrNone

        Select Case PrameterID
            Case COMPDATA.ChangeParamsEnum.prmPipeOptLevel
                If OptimizeFlag <> -1 Then
                    tmpIExisting = OptimizeFlag
                    ' The result is read back from tmpIExisting after ChangeIntegerValue and is
                    ' only stored if no error was reported.
                    ChangeIntegerValue(ChangeCode, NewIntParam, tmpIExisting, tmpError)
                    If tmpError = COMPDATA.ChangeObjErrorEnum.chngerrNone Then
                        ' Only 0, 2 and 3 are stored; for example, a result of 1 returns
                        ' chngerrParamValueInvalid and OptimizeFlag keeps its old value.
                        Select Case tmpIExisting
                            Case 0, 2, 3
                                OptimizeFlag = tmpIExisting
                            Case Else
                                tmpError = COMPDATA.ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select
                    End If
                Else
                    tmpError = COMPDATA.ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case Else
                tmpError = COMPDATA.ChangeObjErrorEnum.chngerrInvalidParamID

        End Select

        ChangeJctSpecificParams = tmpError

    End Function

    ''' <summary>
    ''' No data is removed; the input string is returned unchanged.
    ''' </summary>
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        If EXE_Mode Then On Error Resume Next

        RemoveNonCustomData = InString

    End Function

    ''' <summary>
    ''' PrevLineNumber selects the mode: -2 resets the list, any other negative value returns in
    ''' PrevLineNumber how many entries match ReturnStatus, and 0 or more returns the next matching
    ''' entry after that position. ReturnStatus 0 or 1 matches that status, and 2 matches either.
    ''' For example, with statuses [1,0] and ReturnStatus 0, a count call returns 1, and a call with
    ''' 0 yields "Pipe Connections = Undefined" with PrevLineNumber set to 2.
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer,
                                        ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)

        Dim AddLines As Integer, Pos As Integer, NewLineNumber As Integer
        Const NotSpecified As Integer = 0, Specified As Integer = 1

        If EXE_Mode Then On Error Resume Next

        If PrevLineNumber = -2 Then
            'initialize
            mvarNumPropDefs = 0
            ' Indices 1 to 10 are available to the entries that JctConnectionsOK appends, and that
            ' method does not resize the arrays.
            ReDim mvarPropDefString(10), mvarPropDefStatus(10)
        Else
            If PrevLineNumber < 0 Then
                NewLineNumber = 1
            Else
                NewLineNumber = PrevLineNumber + 1
            End If
            ' Past the last entry, PrevLineNumber is set to 0 and an empty string is returned,
            ' which tells a caller walking the list to stop.
            If NewLineNumber > mvarNumPropDefs Then
                PrevLineNumber = 0
                DefinedString = ""
            Else
                AddLines = 0
                For Pos = NewLineNumber To mvarNumPropDefs
                    ' In count mode nothing exits the loop, so every matching entry from
                    ' NewLineNumber onward is counted.
                    If mvarPropDefStatus(Pos) = ReturnStatus Or ReturnStatus = 2 Then
                        If PrevLineNumber < 0 Then
                            'just counting up
                            AddLines = AddLines + 1
                        Else
                            If DefinitionOnly Then
                                DefinedString = mvarPropDefString(Pos)
                            Else
                                If mvarPropDefStatus(Pos) = NotSpecified Then
                                    DefinedString = mvarPropDefString(Pos) & " = Undefined"
                                Else
                                    DefinedString = mvarPropDefString(Pos) & " = Defined"
                                End If
                            End If
                            ' The found position is returned so the caller can pass it back to get
                            ' the following match.
                            PrevLineNumber = Pos
                            Exit For
                        End If
                    Else : If Pos = mvarNumPropDefs And PrevLineNumber >= 0 Then PrevLineNumber = 0 : DefinedString = ""
                    End If

                Next Pos
            End If
            ' Only the count mode still has a negative PrevLineNumber here, so the tally replaces
            ' it.
            If PrevLineNumber < 0 Then
                PrevLineNumber = AddLines
                DefinedString = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' ClearTempOnly just drops the snapshot. Otherwise the current list is cleared and rebuilt
    ''' from the snapshot in stored order, so MakeTempJctTypeMDSettings must have run first.
    ''' </summary>
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        Dim Index As Integer

        If EXE_Mode Then On Error Resume Next
        With mvarMDStore
            If ClearTempOnly Then
                mvarMDStore = Nothing
            Else
                Call ClearAllJctTypeMDParams()
                For Index = 1 To .NumElements
                    ' Re-adding through SetJctTypeMDParam skips IDs that are already present, so
                    ' repeated stored values collapse to one.
                    SetJctTypeMDParam(.Element(Index), True)
                Next Index
            End If
        End With
    End Sub

    ''' <summary>
    ''' Replaces any earlier snapshot with a copy of the IDs in positions 1..NumMDParams.
    ''' </summary>
    Public Sub MakeTempJctTypeMDSettings()
        Dim Index As Integer
        If EXE_Mode Then On Error Resume Next
        mvarMDStore = Nothing
        mvarMDStore = New CDynArray
        With mvarMDStore
            For Index = 1 To mvarNumMDParameters
                .AddElement(mvarMDParameters(Index), -1)
            Next Index
        End With
    End Sub

    ''' <summary>
    ''' Loads this object's list from the shared AllJctTypeObj.JVolBal through its NumMDParams and
    ''' MDParam members, and replaces whatever was here.
    ''' </summary>
    Public Sub TransferMDSettings()
        Dim Index As Integer
        If EXE_Mode Then On Error Resume Next
        With AllJctTypeObj.JVolBal
            mvarNumMDParameters = .NumMDParams
            ReDim mvarMDParameters(mvarNumMDParameters)
            For Index = 1 To mvarNumMDParameters
                mvarMDParameters(Index) = .MDParam(Index)
            Next Index
        End With
    End Sub
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As CJctCommon, ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef ParamNum As Integer, ByRef ClipString As String)
        If EXE_Mode Then On Error Resume Next

    End Sub
    ''' <summary>
    ''' Returns an empty string for every junction and ID.
    ''' </summary>
    Public Function GetMDParameterValue(ByVal ParentJct As CJctCommon, ByVal ModelDataID As Integer) As String
        GetMDParameterValue = ""
    End Function
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
        If EXE_Mode Then On Error Resume Next

    End Sub

    ''' <summary>
    ''' An ID counts as selected when MDParamIndex finds it at position 1 or above.
    ''' </summary>
    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean

        JctTypeMDParamIsSelected = (MDParamIndex(iMDParam) > 0)

    End Function

    ''' <summary>
    ''' Ticks each list item whose Value is in the current parameter list and clears the others.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
        Dim iMDParam As Integer

        With LocalList
            For iMDParam = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(iMDParam, JctTypeMDParamIsSelected(.RENVEVIAList(iMDParam).Value))
            Next
        End With

    End Sub

    ''' <summary>
    ''' Linear search that returns the first position holding Param, or 0 if it is absent; callers
    ''' treat 0 as "not selected".
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        Dim Index As Integer
        If EXE_Mode Then On Error Resume Next

        MDParamIndex = 0
        For Index = 1 To mvarNumMDParameters
            If mvarMDParameters(Index) = Param Then
                MDParamIndex = Index
                Exit Function
            End If
        Next Index
    End Function

    ''' <summary>
    ''' Adding appends the ID at the end only when it is absent. Removing shifts later entries down
    ''' by one. For example, removing 7 from [5,7,9] moves 9 into slot 2, sets the count to 2, and
    ''' leaves [5,9].
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
        Dim Index As Integer, SearchIndex As Integer
        If EXE_Mode Then On Error Resume Next
        Index = MDParamIndex(Param)
        If Selected And Index = 0 Then
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf Not Selected And Index > 0 Then
            For SearchIndex = Index + 1 To mvarNumMDParameters
                mvarMDParameters(SearchIndex - 1) = mvarMDParameters(SearchIndex)
            Next SearchIndex
            mvarNumMDParameters = mvarNumMDParameters - 1
            ' ReDim Preserve trims the array to the new count; when the count reaches 0, only the
            ' unused slot 0 remains.
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If
    End Sub

    Public Function GetCustomHeader() As String
        GetCustomHeader = "None"
    End Function

    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer,
                                ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer,
                                Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)

        If EXE_Mode Then On Error Resume Next

    End Sub
    Public Sub ParseJctTypeRestartData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer,
                                       ByRef ErrFlag As Integer)

    End Sub
    ''' <summary>
    ''' Returns the type name and pipe limit (2) through the ByRef arguments, returns -1 for the
    ''' special condition, and resets this type's capability flags and transient counts.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)

        If EXE_Mode Then On Error Resume Next

        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = -1
        OptimizeFlag = -1
        ' Going through the property also pushes -1 to the parent junction when ParentJctIndex is
        ' positive.
        TransientSpecialCondition = -1
        JctHasPipeValues = False
        JctHasRestrictedArea = False
        JctHasConstraints = False
        JctHasEvents = False
        JctHasCostData = False
        JctSupportsSpecialCondition = False
        JctSupportsTransientData = False
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False
        JctDirectionalType = True
        NumTransientOutput = 0
        NumTransientDataTypes = 0

    End Sub

    ''' <summary>
    ''' Always returns an empty string, so no type-specific data is written.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String

        If EXE_Mode Then On Error Resume Next

        BuildJctTypeData = ""
    End Function
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As CJctCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean

        If EXE_Mode Then On Error Resume Next

        CopyJctTypeDataFromGrid = False
    End Function
    ''' <summary>
    ''' Returns an array of 11 empty strings and sets NumJctTypePopUpLines to 0, so no type-specific
    ''' popup lines are shown.
    ''' </summary>
    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As CJctCommon)

        'this is function can handle all different title needs by different user defined code

        Dim tmpPopUpTitle As String
        Dim PopUpString() As String, PopUpI4s() As Integer, MaxPopUpLines As Integer
        Dim tmpPopUpLines As Integer

        If EXE_Mode Then On Error Resume Next
        'specific code for this junction works with tmpPopUpLines, PopUpString(), and PopUpI4s()

        tmpPopUpTitle = "Unspecified"

        MaxPopUpLines = 10
        ' ReDim gives indices 0..MaxPopUpLines, which is 11 slots.
        ReDim PopUpString(MaxPopUpLines), PopUpI4s(MaxPopUpLines)
        tmpPopUpLines = 0
        NumJctTypePopUpLines = tmpPopUpLines

        FillJctTypePopUp = PopUpString

    End Function
    Public Sub CopyJctTypeFrom(ByRef OtherJct As CJctCommon)

        If EXE_Mode Then On Error Resume Next
        ' VOLUME_BALANCE (19) is the same type index that Class_Initialize_Renamed uses for JctTypeName.
        If OtherJct.JctType = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.VOLUME_BALANCE Then

        End If

    End Sub
    ''' <summary>
    ''' Valid when there are exactly two pipes, their pipe numbers have opposite signs and the first
    ''' is nonzero. For example, 4 and -6 give signs 1 + -1 = 0 and pass, while 4 and 6 sum to 2 and
    ''' fail. The outcome is also recorded as a property-definition entry.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As CJctCommon) As Boolean
        Dim tmpOK As Boolean

        tmpOK = True
        If Parent.NumberOfPipes <> 2 Then
            tmpOK = False
        End If
        If Math.Sign(Parent.PipeNumber(1)) + Math.Sign(Parent.PipeNumber(2)) <> 0 Then
            'both pipes flow the same way
            tmpOK = False
        End If
        If Parent.PipeNumber(1) = 0 Then
            'serious error
            tmpOK = False
        End If
        ' Keeps the type's pipe count in step with the parent junction, whatever the check
        ' outcome.
        If NumJctTypePipes <> Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes

        ' Each call appends another entry, so GetPropertyDefinedString should be reset with -2
        ' before a new round of checks.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If tmpOK Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If

        JctConnectionsOK = tmpOK

    End Function

    ''' <summary>
    ''' No property checks are made; the result is always True.
    ''' </summary>
    Public Function JctPropertiesOK(ByRef Parent As CJctCommon, ByRef AllowExtendedResults As Boolean) As Boolean

        Dim tmpOK As Boolean

        tmpOK = True

        JctPropertiesOK = tmpOK

    End Function

    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0,
                                          Optional ByRef ResetFlag As Boolean = False)

    End Sub

    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0,
                                               Optional ByRef ValueToSet As Single = 0)

    End Sub
    ''' <summary>
    ''' Returns 0 with empty units for every value type.
    ''' </summary>
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0,
                                              Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single

        ReturnUnits = ""
        GetSolverValueInUserUnits = 0

    End Function

    ''' <summary>
    ''' Always returns an empty string. When ScenarioAppNum is negative, as in its default of -1,
    ''' both version outputs are set to JctTypeVerNum.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, ByRef ScenarioName As String, Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String

        If EXE_Mode Then On Error Resume Next

        BuildJctTypeScenarioData = ""

        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

    End Function

    ''' <summary>
    ''' Both branches are empty, so no data origin is recorded.
    ''' </summary>
    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        If EXE_Mode Then On Error Resume Next

        Select Case SlotNumber
            Case 1

            Case Else

        End Select
    End Sub

    Private mvarMaxNumPipes As Integer
    Private mvarTransientSpecialCondition As Integer

    Public NumJctTypePopUpLines As Integer

    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasConstraints As Boolean
    Public JctHasEvents As Boolean
    Public JctHasCostData As Boolean
    Public JctSupportsSpecialCondition As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
    Public JctSupportsReferencePressure As Boolean
    Public JctDirectionalType As Boolean
    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer

    Public JctTypeName As String
    Public JctTypeVerNum As Integer
    Public ParentJctIndex As Integer
    Public NumJctTypePipes As Integer

    Private mvarDataOrigin(10) As String
    Private mvarDataOriginDisplay(10) As String
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer
    Public DensityRatio As Single
    Public LastFlow As Single
    Public AbsoluteTime As Integer

    Private Enum jctachnglistItems
        jctachnglistSpecialCondition = 101
    End Enum

    ''' <summary>
    ''' The name comes from COMPDATA.JunctionTypeText for VOLUME_BALANCE, with at most two pipes and
    ''' a data version of 8.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        JctTypeName = COMPDATA.JunctionTypeText(ArrowAPI.GlobalDeclarationsJunctionTypeEnum.VOLUME_BALANCE)
        mvarMaxNumPipes = 2
        mvarNumMDParameters = 0
        JctTypeVerNum = 8
    End Sub

    Public Sub New()
        Call Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Copies the first NumBefore IDs from the 1-based CommonArray, followed by the next NumAfter
    ''' IDs. There are no junction-specific IDs, so, for example, NumBefore 3 and NumAfter 2 copy
    ''' CommonArray(1..5) straight into positions 1..5.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
        Dim Index As Integer
        Dim NumJctSpecific As Integer

        'set default model data parameters
        If EXE_Mode Then On Error Resume Next

        NumJctSpecific = 0
        mvarNumMDParameters = NumBefore + NumJctSpecific + NumAfter
        ReDim mvarMDParameters(mvarNumMDParameters)

        For Index = 1 To NumBefore
            mvarMDParameters(Index) = CommonArray(Index)
        Next
        For Index = 1 To NumAfter
            mvarMDParameters(NumBefore + NumJctSpecific + Index) = CommonArray(NumBefore + Index)
        Next Index

    End Sub

    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)

        'set up and allocation solver arrays

    End Sub

    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

    End Sub
    Public Sub TransientUpdate()

    End Sub

    ''' <summary>
    ''' Sets the count to 0; ReDim to 1 keeps a two-slot array so later ReDim Preserve calls have an
    ''' array to extend.
    ''' </summary>
    Public Sub ClearAllJctTypeMDParams()
        If EXE_Mode Then On Error Resume Next
        mvarNumMDParameters = 0
        ReDim mvarMDParameters(1)
    End Sub

    ''' <summary>
    ''' Releases the snapshot held in mvarMDStore.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        mvarMDStore = Nothing
    End Sub

    ''' <summary>
    ''' Adjusts the shared edit grid for this type: in column 3, an "Inlet Elevation" row is renamed
    ''' "Elevation" and "Outlet Elevation" rows are removed. It then adds the "Optional" check-box
    ''' header and the common junction fields.
    ''' </summary>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As CJctCommon)

        Dim RowNum As Integer, Flag As Boolean
        Dim TitleString As String

        If EXE_Mode Then On Error Resume Next

        TitleString = "Unspecified"

        'reset in/out elevation
        With GEGrid
            ' Walks rows from the bottom up so that RemoveItem only shifts rows that were already
            ' visited.
            For RowNum = .Rows - 1 To 0 Step -1
                If .Cell(Global.C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowNum, 3) = "Inlet Elevation" Then
                    .TextMatrix(RowNum, 3) = "Elevation"
                ElseIf .Cell(Global.C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowNum, 3) = "Outlet Elevation" Then
                    .RemoveItem(RowNum)
                End If
            Next
        End With

        Flag = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False)

        Call Parent.FillEditGridJctCommon(GEGrid, Parent, False)

    End Function
    ''' <summary>
    ''' IDs are returned unchanged; this type needs no conversion.
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer

        ConvertI4MDParam = OldI4Param
    End Function

End Class
