Friend Class CJctJetPump
Public PRatioZeroFlowRatio As Single
Public PRatioMaxFlowRatio As Single
Public MaxFlowRatio As Single
Public SupplyFlowType As Integer
Public SupplyFlow As Single
Public SupplyFlowUnits As String
Public SupplyPressureType As Integer
Public SupplyPressure As Single
Public SupplyPressureUnits As String
Public SupplyTemperature As Single
Public SupplyTemperatureUnits As String
Private mvarOptimizeFlag As Integer '1-HPFs in optimization, 2-Report only, 3-Use cost in sizing, 4-Not cleaned, 5-Sized
Public JctCostDBDesc As String 'Computed by JetPumpInit subroutine in output module
Private mvarNumMDParameters As Integer
Private mvarMDParameters() As Integer 'array to hold defined model descriptor parameters
Private mvarMDStore As CDynArray
Public JetPumpSupplyPressure As Single 'Solver value for pressure at high-pressure inlet of a jet pump
'----REQUIRED PUBLIC PARAMETERS----------------------------
Public JctHasPipeValues As Boolean  'Set true if junction has values that need to be stored in pipe point data
Public JctHasRestrictedArea As Boolean  'Set true if junction has an area below convergence criteria that needs special entry in output viewer
Public JctHasCostData As Boolean   'Set true if junction type has cost database defined
Public JctHasConstraints As Boolean 'Set true if junction has constraint variables and/or data
Public JctTypeName As String  'Name of the class module
Public JctTypeVerNum As Integer   'Version number for the junction type
Public JctSupportsSpecialCondition As Boolean  'Set to true if the junction allows a special condition
Public JctHasEvents As Boolean  'Set to true if the junction allows events
Public JctSupportsTransientData As Boolean  'Set to true if tank type supports transient data
Public JctDirectionalType As Boolean  'Set to true if junction has input and output variables
'  that can be identified using COMPDATA.ParameterData.BalanceInOut() routine
Private mvarTransientSpecialCondition As Integer  'Set to zero if open, one if auto closed, negative one if auto restarted
Public JctSupportsReferencePressure As Boolean  'Set to True if the junction types supports a node type reference pressure to be set at the junction
Public ParentJctIndex As Integer
Public NumJctTypePipes As Integer
Private mvarMaxNumPipes As Integer  'Maximum number of connected pipes for the junction type
Public NumJctTypePopUpLines As Integer
Private ListItemData() As Integer   'Array to hold the ID Numbers associated with each item in a junction-specific pop-up list
'-----Properties and Methods to handle multiple data sources and scenarios-----
Private mvarDataOrigin(10) As String
Private mvarDataOriginDisplay(10) As String
'---------------------------------------------------------------------------
'*****For DRAG Set Data reading and writing only====================================
Private mvarNumPropDefs As Integer
Private mvarPropDefString() As String
Private mvarPropDefStatus() As Integer
''' <summary>
''' Returns the input unchanged.
''' </summary>
Public Function RemoveNonCustomData(ByRef InString As String) As String
	Dim returnString As String

	If EXE_Mode Then On Error Resume Next

    returnString = InString

	RemoveNonCustomData = returnString
End Function
''' <summary>
''' There are three call modes. A PrevLineNumber of -2 empties the list and reserves entries 1 to
''' 10. Any other negative value counts entries whose status equals ReturnStatus. A value of 0 or
''' more returns the next matching entry after that index in DefinedString and moves PrevLineNumber
''' to it; 0 comes back when nothing is left.
''' </summary>
Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
    'DESC: This routine will be called with a negative linenumber and a returnstatus
    '       to signify the lines for which to search for.  The routine will then search
    '       for the first one of those line returned in the defined string
    If EXE_Mode Then On Error Resume Next
    Dim NumFound As Integer, x As Integer, i As Integer

  If PrevLineNumber = -2 Then
    mvarNumPropDefs = 0
    ' JctConnectionsOK and JctPropertiesOK append to these arrays without resizing, so this reset
    ' must run before them. Between them they add at most seven entries, which fits within the ten
    ' reserved here.
    ReDim mvarPropDefString(10)
    ReDim mvarPropDefStatus(10)
    Exit Sub
  End If

  If PrevLineNumber < 0 Then
    x = 1
  Else
    x = PrevLineNumber + 1
  End If

  If x > mvarNumPropDefs Then
    'Tell the calling function that all data has been found
    PrevLineNumber = 0
    DefinedString = ""
    Exit Sub
  End If

  NumFound = 0
  For i = x To mvarNumPropDefs
    ' A ReturnStatus of 2 matches both undefined (0) and defined (1) entries.
    If mvarPropDefStatus(i) = ReturnStatus Or ReturnStatus = 2 Then
      If PrevLineNumber < 0 Then
        NumFound = NumFound + 1
      Else
      If DefinitionOnly = True Then
        DefinedString = mvarPropDefString(i)
      Else
        ' Status 0 is written by the checks for a missing value, and 1 for a present one.
        If mvarPropDefStatus(i) = 0 Then
          DefinedString = mvarPropDefString(i) & " = Undefined"
        Else
          DefinedString = mvarPropDefString(i) & " = Defined"
        End If
      End If
      PrevLineNumber = i
      Exit For
      End If
    ElseIf i = mvarNumPropDefs And PrevLineNumber >= 0 Then
      'Tell the calling function that all data has been found
      PrevLineNumber = 0
      DefinedString = ""
    End If
  Next i
  ' If PrevLineNumber is still negative, the loop ran in count mode. The count is handed back
  ' through PrevLineNumber and DefinedString is cleared.
  If PrevLineNumber < 0 Then
    PrevLineNumber = NumFound
    DefinedString = ""
  End If
End Sub
''' <summary>
''' Restores the list saved by MakeTempJctTypeMDSettings, so that routine must have run first.
''' ClearTempOnly discards the snapshot without restoring anything; after a normal restore the
''' snapshot is kept.
''' </summary>
Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)

	Dim i As Integer
	'****No events should occur while this routine is executing****
    If EXE_Mode Then On Error Resume Next

	If ClearTempOnly = True Then
        mvarMDStore = Nothing
        Exit Sub
    End If

    ' Clears the list first, then re-adds the snapshot in its stored order. Because
    ' SetJctTypeMDParam skips duplicates, the result matches the snapshot exactly.
    ClearAllJctTypeMDParams()
    With mvarMDStore
        For i = 1 To .NumElements
            SetJctTypeMDParam(mvarMDStore(i), True)
        Next i
    End With

End Sub
Public Sub MakeTempJctTypeMDSettings()
	'DESC:  This routine moves all current settings to temporary variables
	'		so that if the user cancels a dialog box he is not stuck with
	'		the current settings
	Dim i As Integer
	If EXE_Mode Then On Error Resume Next
	' Replaces any earlier snapshot.
	mvarMDStore = Nothing
	mvarMDStore = New CDynArray

		For i = 1 To mvarNumMDParameters
			mvarMDStore.AddElement(mvarMDParameters(i))
		Next i

End Sub
Public ReadOnly Property NumMDParams() As Integer
    Get
        NumMDParams = mvarNumMDParameters
    End Get
End Property
Default Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
    Get
        If EXE_Mode Then On Error Resume Next
        ' Indexes outside 1 to mvarNumMDParameters return 0.
        If Index > 0 And Index <= mvarNumMDParameters Then
            MDParam = mvarMDParameters(Index)
        End If
    End Get
End Property
Public Property OptimizeFlag() As Integer
    'Relevant values of optimize flag can be found in solver documentation sheet
    ' one for the jet pump row.
    Get
        OptimizeFlag = mvarOptimizeFlag
    End Get
    Set(ByVal value As Integer)
        If EXE_Mode Then On Error Resume Next
        mvarOptimizeFlag = value
    End Set
End Property
Public Property TransientSpecialCondition() As Integer
    'Get and Set routines used to set the special condition for the transient solver
    'Set to zero if open, one if auto closed, negative one if auto restarted
    'DESC: The jet pump model allows a special condition of open or closed to be defined
    Get
        TransientSpecialCondition = mvarTransientSpecialCondition
    End Get
    Set(ByVal value As Integer)
        'NOTE: Currently, every parent junction tank uses this routine, so, Parent may not
        '      always be set.
        mvarTransientSpecialCondition = value
        ' The value is mirrored to the parent junction only when ParentJctIndex is set.
        If ParentJctIndex > 0 Then
            JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End If
    End Set
End Property
Public Sub TransferMDSettings()
    ' Description: Transfer model descriptor settings to the current junction
    'NOTE: The following code assumes that the default settings have already
    '      been put into the AllJctTypeObj
    If EXE_Mode Then On Error Resume Next
    Dim i As Integer
    ' Copies the default descriptor list from the shared jet pump object, replacing any current
    ' selection.
    With AllJctTypeObj.JJetPump
        'Set the number of parameters in the current junction object (usually done in Class_Initialize)
        mvarNumMDParameters = .NumMDParams

        'Assume all default model descriptor settings and then change
        ReDim mvarMDParameters(mvarNumMDParameters)
        For i = 1 To mvarNumMDParameters
            mvarMDParameters(i) = .MDParam(i)
        Next i
    End With
    'No need to load altmdparams since they are not changeable

End Sub
''' <summary>
''' Each call appends one group of tab-separated cells to ClipString. The cells added must match the
''' header columns LoadJctTypeMDHeader creates for the same ParamNum.
''' </summary>
Public Sub FillJctTypeMDGrid(ByRef ParentObj As CJctCommon, ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef ParamNum As Integer, ByRef ClipString As String)
    'Assumes: That all empty cells are already empty
    If EXE_Mode Then On Error Resume Next

    '*****Every grid change must be represented here and in FillEditGridJctCommon*****
    With Me
        Select Case ParamNum
            Case jctjetpumplistItems.jctjetpumpPRatioZero
                ' Values of zero or more are shown here, and negative means undefined. So a zero
                ' ratio appears as 0 in this grid, while FillJctTypeGrid and FillJctTypePopUp
                ' treat it as unspecified.
                If .PRatioZeroFlowRatio >= 0 Then
                    ClipString = ClipString & vbTab & ToSTR(.PRatioZeroFlowRatio)
                Else
                    ClipString = ClipString & vbTab
                End If
            Case jctjetpumplistItems.jctjetpumpPRatioMax
                If .PRatioMaxFlowRatio >= 0 Then
                    ClipString = ClipString & vbTab & ToSTR(.PRatioMaxFlowRatio)
                Else
                    ClipString = ClipString & vbTab
                End If
            Case jctjetpumplistItems.jctjetpumpMaxFlow
                If .MaxFlowRatio >= 0 Then
                    ClipString = ClipString & vbTab & ToSTR(.MaxFlowRatio)
                Else
                    ClipString = ClipString & vbTab
                End If
            ' Each supply item fills two cells, value and units, matching the two columns
            ' LoadJctTypeMDHeader adds for it. An unset item still adds both tabs so that later
            ' columns stay aligned.
            Case jctjetpumplistItems.jctjetpumpSupplyFlow
                If .SupplyFlowUnits <> "None" Then
                    ClipString = ClipString & vbTab & ToSTR(.SupplyFlow)
                    ClipString = ClipString & vbTab & .SupplyFlowUnits.Trim
                Else
                    ClipString = ClipString & vbTab & vbTab
                End If
            Case jctjetpumplistItems.jctjetpumpSupplyPressure
                If .SupplyPressureUnits <> "None" Then
                    ClipString = ClipString & vbTab & ToSTR(.SupplyPressure)
                    ClipString = ClipString & vbTab & .SupplyPressureUnits.Trim
                Else
                    ClipString = ClipString & vbTab & vbTab
                End If
            Case jctjetpumplistItems.jctjetpumpSupplyTemp
                If .SupplyTemperatureUnits <> "None" Then
                    ClipString = ClipString & vbTab & ToSTR(.SupplyTemperature)
                    ClipString = ClipString & vbTab & .SupplyTemperatureUnits.Trim
                Else
                    ClipString = ClipString & vbTab & vbTab
                End If
            ' Only flags 5, 3 and 2 have their own text; every other value, including 1 and 4,
            ' shows as None.
            Case jctjetpumplistItems.jctjetpumplistOptFlag
                If .mvarOptimizeFlag = 5 Then
                    ClipString = ClipString & vbTab & "Sized"
                ElseIf .mvarOptimizeFlag = 3 Then
                    ClipString = ClipString & vbTab & "Cost in Sizing"
                ElseIf .mvarOptimizeFlag = 2 Then
                    ClipString = ClipString & vbTab & "Cost Report Only"
                Else
                    ClipString = ClipString & vbTab & "None"
                End If
            Case jctjetpumplistItems.jctjetpumplistCostDBDesc
                ClipString = ClipString & vbTab & .JctCostDBDesc
        End Select
    End With
End Sub
Public Function GetMDParameterValue(ByVal ParentJct As CJctCommon, ByVal ModelDataID As Integer) As String
    'DESC:  This routine takes in parent and an ID and returns an appropriate string to display
    '       It is used by output modules such as the app graphic viewer
    With Me
        Select Case ModelDataID
            Case jctjetpumplistItems.jctjetpumpPRatioZero
                If .PRatioZeroFlowRatio >= 0 Then
                    GetMDParameterValue = ToSTR(.PRatioZeroFlowRatio)
                Else
                    GetMDParameterValue = "Undefined"
                End If
            Case jctjetpumplistItems.jctjetpumpPRatioMax
                If .PRatioMaxFlowRatio >= 0 Then
                    GetMDParameterValue = ToSTR(.PRatioMaxFlowRatio)
                Else
                    GetMDParameterValue = "Undefined"
                End If
            Case jctjetpumplistItems.jctjetpumpMaxFlow
                If .MaxFlowRatio >= 0 Then
                    GetMDParameterValue = ToSTR(.MaxFlowRatio)
                Else
                    GetMDParameterValue = "Undefined"
                End If
            Case jctjetpumplistItems.jctjetpumpSupplyFlow
                If .SupplyFlowUnits <> "None" Then
                    GetMDParameterValue = ToSTR(.SupplyFlow) & " " & .SupplyFlowUnits.Trim
                Else
                    GetMDParameterValue = "Undefined"
                End If
            Case jctjetpumplistItems.jctjetpumpSupplyPressure
                If .SupplyPressureUnits <> "None" Then
                    GetMDParameterValue = ToSTR(.SupplyPressure) & " " & .SupplyPressureUnits.Trim
                Else
                    GetMDParameterValue = "Undefined"
                End If
            Case jctjetpumplistItems.jctjetpumpSupplyTemp
                If .SupplyTemperatureUnits <> "None" Then
                    GetMDParameterValue = ToSTR(.SupplyTemperature) & " " & .SupplyTemperatureUnits.Trim
                Else
                    ' An unset temperature reads N/A rather than Undefined; JctPropertiesOK
                    ' requires it only with heat transfer.
                    GetMDParameterValue = "N/A"
                End If
            Case jctjetpumplistItems.jctjetpumplistOptFlag
                If .mvarOptimizeFlag = 5 Then
                    GetMDParameterValue = "Sized"
                ElseIf .mvarOptimizeFlag = 3 Then
                    GetMDParameterValue = "Cost in Sizing"
                ElseIf .mvarOptimizeFlag = 2 Then
                    GetMDParameterValue = "Cost Report Only"
                Else
                    GetMDParameterValue = "None"
                End If
        End Select
    End With
End Function
Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
    If EXE_Mode Then On Error Resume Next

    With LocalGrid
        Select Case ParamNum
            Case jctjetpumplistItems.jctjetpumpPRatioZero
                GridCol = GridCol + 1
                .Col = GridCol
                .Text = "P Ratio @" & vbCrLf & "Zero Flow"
                SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
            Case jctjetpumplistItems.jctjetpumpPRatioMax
                GridCol = GridCol + 1
                .Col = GridCol
                .Text = "P Ratio @" & vbCrLf & "Max Flow"
                SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
            Case jctjetpumplistItems.jctjetpumpMaxFlow
                GridCol = GridCol + 1
                .Col = GridCol
                .Text = "Max Flow"
                SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
            Case jctjetpumplistItems.jctjetpumpSupplyFlow
                GridCol = GridCol + 1
                .Col = GridCol
                .Text = "Supply Flow"
                SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                GridCol = GridCol + 1
                .Col = GridCol
                .Text = "Supply Flow" & vbCrLf & "Units"
                SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
            Case jctjetpumplistItems.jctjetpumpSupplyPressure
                GridCol = GridCol + 1
                .Col = GridCol
                .Text = "Supply Pressure"
                SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                GridCol = GridCol + 1
                .Col = GridCol
                .Text = "Supply Pressure" & vbCrLf & "Units"
                SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
            Case jctjetpumplistItems.jctjetpumpSupplyTemp
                GridCol = GridCol + 1
                .Col = GridCol
                .Text = "Supply Temperature"
                SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                GridCol = GridCol + 1
                .Col = GridCol
                .Text = "Supply Temperature" & vbCrLf & "Units"
                SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
            Case jctjetpumplistItems.jctjetpumplistOptFlag
                GridCol = GridCol + 1
                .Col = GridCol
                .Text = "Sizing" & vbCrLf & "Level"
                SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, GridCol, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
            Case jctjetpumplistItems.jctjetpumplistCostDBDesc
                GridCol = GridCol + 1
                .Col = GridCol
                .Text = "Jct. Cost" & vbCrLf & "Database"
                SetGridColAlignment(LocalGrid, Global.C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
        End Select
    End With
End Sub
Public Function MDParamIndex(ByRef Param As Integer) As Integer
    'NOTE:  Returns zero if the parameter type is not found
    'NOTE:  This function assumes that only one parameter index will be returned
    If EXE_Mode Then On Error Resume Next
    Dim i As Integer

  'DESC: MDParamIndex returns the index number of the given model descriptor
  '       parameter within the private ModelDescriptor array.  It returns
  '       zero if the parameter is not found.
  MDParamIndex = 0

  ' Entries are 1-based; index 0 of mvarMDParameters is never used.
  For i = 1 To mvarNumMDParameters
    If mvarMDParameters(i) = Param Then
      MDParamIndex = i
      Exit For
    End If
  Next i

End Function
''' <summary>
''' Adding a parameter that is already present, or removing one that is absent, does nothing, so the
''' list never holds duplicates.
''' </summary>
Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
'DESC:  Add the selected param parameter to the model descriptor list
    If EXE_Mode Then On Error Resume Next
    Dim ParamIndex As Integer, i As Integer

    ParamIndex = MDParamIndex(Param)
    If Selected And ParamIndex = 0 Then
        'Add the parameter
        mvarNumMDParameters = mvarNumMDParameters + 1
        ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        mvarMDParameters(mvarNumMDParameters) = Param
    ElseIf Not Selected And ParamIndex > 0 Then
        ' Shifts later entries down one slot to close the gap, keeping the remaining entries in
        ' their original order.
        For i = ParamIndex + 1 To mvarNumMDParameters
            mvarMDParameters(i - 1) = mvarMDParameters(i)
        Next i
        mvarNumMDParameters = mvarNumMDParameters - 1
        ReDim Preserve mvarMDParameters(mvarNumMDParameters)
    End If
End Sub
Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As System.Collections.Generic.Dictionary(Of Integer, String))
    'DESC:  This routine returns a dictionary with the name of every technique
    If EXE_Mode Then On Error Resume Next

    ' Dictionary.Add throws on a key that is already present, so the dictionary passed in must not
    ' already hold these IDs.
    With LocalDictionary
        .Add(CJctJetPump.jctjetpumplistItems.jctjetpumpPRatioZero, "P Ratio @ Zero Flow")  'Name should be very short if put into condition summary grid
        .Add(CJctJetPump.jctjetpumplistItems.jctjetpumpPRatioMax, "P Ratio @ Max Flow")  'Name should be very short if put into condition summary grid
        .Add(CJctJetPump.jctjetpumplistItems.jctjetpumpMaxFlow, "Max Flow Ratio")  'Name should be very short if put into condition summary grid
        .Add(CJctJetPump.jctjetpumplistItems.jctjetpumpSupplyFlow, "Supply Flow")  'Name should be very short if put into condition summary grid
        .Add(CJctJetPump.jctjetpumplistItems.jctjetpumpSupplyPressure, "Supply Pressure")  'Name should be very short if put into condition summary grid
        .Add(CJctJetPump.jctjetpumplistItems.jctjetpumpSupplyTemp, "Supply Temperature")  'Name should be very short if put into condition summary grid
        ' Sizing level and cost database appear only when automated sizing is used anywhere.
        If IsAutomatedSizingUsedAny() Then
            .Add(CJctJetPump.jctjetpumplistItems.jctjetpumplistOptFlag, "Sizing Level")  'AlwaysBuiltin, Chk = 0
            .Add(CJctJetPump.jctjetpumplistItems.jctjetpumplistCostDBDesc, "Cost Database") 'AlwaysBuiltin, Chk = 0
        End If
    End With
End Sub
Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
    JctTypeMDParamIsSelected = MDParamIndex(iMDParam) > 0
End Function
Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
    Dim i As Integer

    With LocalList
        For i = 0 To .RENVEVIAList.Count - 1
            .SetItemChecked(i, JctTypeMDParamIsSelected(LocalList.RENVEVIAList.Item(i).Value))
        Next
    End With

End Sub
''' <summary>
''' Only adds checks for items in the list; items that are already checked stay checked.
''' SelectJctTypeMDParamsInListBox, by contrast, sets every item either way.
''' </summary>
Public Sub FillJctTypeMDSelection(ByRef LocalList As RENVEVIACheckedListBox, ByRef InsertLineNum As Integer)
    Dim i As Integer, ParamIndex As Integer
    If EXE_Mode Then On Error Resume Next

    With LocalList
        .BindEnd()
    End With

    With LocalList
    For i = 0 To .RENVEVIAList.Count - 1
        'Select all those that are in the model descriptor
        ParamIndex = MDParamIndex(.RENVEVIAList.Item(i).Value)  'Zero if not in list
        If ParamIndex > 0 Then .SetItemChecked(i, True)
    Next i
    End With

End Sub
Public Function GetCustomHeader() As String
    'DESC:  Used by nanster to identify the default spreadsheet name, versus. custom name.

    GetCustomHeader = "[Jet Pump List]"

End Function
Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
    'DESC:   This routine is only used for non-application specific junction data included in the .cnf file
    'ASSUMES:  Assume JctTypeSpecificSepType is set from calling routine before this is called (needs SepType for ParseAssignment)
    If EXE_Mode Then On Error Resume Next

    With Me
        'get SingleData assumes a comma separator type
        Call GetSingleData(DataString, IPos, SepType, .PRatioZeroFlowRatio, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, .PRatioMaxFlowRatio, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, .MaxFlowRatio, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, .SupplyFlowType, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, .SupplyFlow, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, .SupplyFlowUnits, ErrFlag, True)
        Call GetIntegerData(DataString, IPos, SepType, .SupplyPressureType, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, .SupplyPressure, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, .SupplyPressureUnits, ErrFlag, True)
        Call GetSingleData(DataString, IPos, SepType, .SupplyTemperature, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, .SupplyTemperatureUnits, ErrFlag, True)
        ' Mirrors the CustomJctDataOnly branch in BuildJctTypeData.
        If CustomJctDataOnly = False Then
            Call GetIntegerData(DataString, IPos, SepType, .mvarOptimizeFlag, ErrFlag)

            Dim LocalString As String
            Call GetStringData(DataString, IPos, SepType, LocalString, ErrFlag, True)
            .JctCostDBDesc = AddFluidComma(LocalString, True)
        End If
    End With

End Sub
Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
'DESC:  Subroutine used in DefValRT subroutine to specify initial junction
'       values when a new junction is created
    If EXE_Mode Then On Error Resume Next

    ' JctName, MaxNumPipes and SpcCond are outputs returned to the caller.
    JctName = JctTypeName
    MaxNumPipes = mvarMaxNumPipes
    SpcCond = 0
    ' A value of -1 marks the three ratios as undefined, and "None" marks the supply items as
    ' unset. The display and check routines rely on these markers.
    PRatioZeroFlowRatio = -1
    PRatioMaxFlowRatio = -1
    MaxFlowRatio = -1
    SupplyPressureType = ParameterData.PressureType
    SupplyPressureUnits = "None"
    SupplyFlowType = ParameterData.FlowType
    SupplyFlowUnits = "None"
    SupplyTemperatureUnits = "None"
    mvarOptimizeFlag = 0
    JctCostDBDesc = "NA"

    'Set the following flags
    JctHasPipeValues = False  'Set true if junction has values that need to be stored in pipe point data
    JctHasRestrictedArea = False
    JctHasCostData = True  'Set this to true so that this object is always allowed in a restricted list in the AllJunctionObj.Identify routine
    JctHasConstraints = False
    JctSupportsSpecialCondition = True
    JctSupportsTransientData = False
    JctHasEvents = False
    JctDirectionalType = True
    JctSupportsReferencePressure = False
    ' This is assigned through the property, so it also reaches the parent junction when
    ' ParentJctIndex is already set.
    TransientSpecialCondition = -1

End Sub

Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
'DESC:  Returns a string with the junction type data that is
'       to be saved to the .crs file.
'ASSUMES:  Assume JctTypeSpecificSepType is set from calling routine before this is called
    Dim localstring As New System.Text.StringBuilder
    If EXE_Mode Then On Error Resume Next

  'Write the data in order
  localstring.Append("")
  ' Every field is written with a leading comma, so the result starts with a comma and the caller
  ' can append it straight after the preceding data. This field order must match ParseJctTypeData
  ' read for read.
  localstring.Append("," & CDecimalWrite(ToSTR(PRatioZeroFlowRatio)))
  localstring.Append("," & CDecimalWrite(ToSTR(PRatioMaxFlowRatio)))
  localstring.Append("," & CDecimalWrite(ToSTR(MaxFlowRatio)))
  localstring.Append("," & CDecimalWrite(ToSTR(SupplyFlowType)))
  localstring.Append("," & CDecimalWrite(ToSTR(SupplyFlow)))
  localstring.Append("," & SupplyFlowUnits.Trim)
  localstring.Append("," & CDecimalWrite(ToSTR(SupplyPressureType)))
  localstring.Append("," & CDecimalWrite(ToSTR(SupplyPressure)))
  localstring.Append("," & SupplyPressureUnits.Trim)
  localstring.Append("," & CDecimalWrite(ToSTR(SupplyTemperature)))
  localstring.Append("," & SupplyTemperatureUnits.Trim)

  ' These two trailing fields are left out when CustomJctDataOnly is True, and ParseJctTypeData
  ' skips them under the same flag, so both sides must be called with the same value.
  If CustomJctDataOnly = False Then
    localstring.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
    ' The description goes out through RemoveFluidComma and comes back through AddFluidComma in
    ' ParseJctTypeData; keep the two paired.
    localstring.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
  End If

    'Return the localstring to the calling subroutine for writing in the main project file
    BuildJctTypeData = localstring.ToString

End Function
''' <summary>
''' Copies the checked items from SourceJct into this object, not the other way round.
''' </summary>
Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As CJctCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean
    Dim Row As Integer, RowIndex As Integer
    If EXE_Mode Then On Error Resume Next
    CopyJctTypeDataFromGrid = False

    '*****Every grid change must be represented here and in FillEditGridJctCommon*****
    With SourceJct.JJetPump
        ' Only rows whose column 1 box is checked are copied, and their row data is matched
        ' against the item IDs.
        For Row = 0 To GEGrid.Rows - 1
            If GEGrid.Cell(Global.C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Row, 1) = Global.C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                Select Case GEGrid.RowData(Row)
                    Case CJctJetPump.jctjetpumplistItems.jctjetpumpPRatioZero : PRatioZeroFlowRatio = .PRatioZeroFlowRatio
                    Case CJctJetPump.jctjetpumplistItems.jctjetpumpPRatioMax : PRatioMaxFlowRatio = .PRatioMaxFlowRatio
                    Case CJctJetPump.jctjetpumplistItems.jctjetpumpMaxFlow : MaxFlowRatio = .MaxFlowRatio
                    ' The type, value and units of a supply item are copied together so they
                    ' cannot disagree.
                    Case CJctJetPump.jctjetpumplistItems.jctjetpumpSupplyFlow : SupplyFlowType = .SupplyFlowType : SupplyFlow = .SupplyFlow : SupplyFlowUnits = .SupplyFlowUnits.Trim
                    Case CJctJetPump.jctjetpumplistItems.jctjetpumpSupplyPressure : SupplyPressureType = .SupplyPressureType : SupplyPressure = .SupplyPressure : SupplyPressureUnits = .SupplyPressureUnits.Trim
                    Case CJctJetPump.jctjetpumplistItems.jctjetpumpSupplyTemp : SupplyTemperature = .SupplyTemperature : SupplyTemperatureUnits = .SupplyTemperatureUnits.Trim
                End Select
            End If
        Next Row
    End With

End Function
''' <summary>
''' Returns a 1-based array of display lines. ListItemData holds the matching item ID at the same
''' index, and NumJctTypePopUpLines holds the count. TypeFlag 2 also lists unset items as
''' Unspecified; other values list only set ones.
''' </summary>
Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As CJctCommon) 'As String()
    'DESC:  This routine is used by JctHasConditionSummaryInfo routines to return
    '       necessary strings to a sorted pop up list.  It is an exact copy
    '       of the PropLblInit routine with the FrmObj.LstObj.AppendItems and
    '       .SortItems insert lines added and reverted to the mvarNumPopups
    '       variable used in the original FillPropList routine.  Returns
    '       just the array of strings and sets the number of lines equal
    '       to the variable NumJctTypePopUpLines.
    'ASSUMES: The user has updated all junction specific information using the
    '       GridToData subroutine before this call.
    If EXE_Mode Then On Error Resume Next
    Dim popuplines() As String
    Dim iLine As Integer
    Dim max As Integer
    Dim sUnspecified As String = "Unspecified"

    'Set array sizes using the same sizing routine as the PropLblInit routine
    max = 10  '11 properties
    ' Indices 1 to 10 are available and index 0 is never filled. At most eight lines are produced:
    ' special condition, six inputs and sizing level.
    ReDim popuplines(max)
    ReDim ListItemData(max)

    iLine = 0

    With Me

        Select Case Parent.SpecialCondition
            Case 0
                ' Special condition 0 is listed only for TypeFlag 2, while condition 1 is always
                ' listed.
                If TypeFlag = 2 Then
                    iLine = iLine + 1
                    popuplines(iLine) = "Special Condition: None"
                    ListItemData(iLine) = jctjetpumplistItems.jctjetpumpSpecialCondition
                End If
            Case 1
                iLine = iLine + 1
                popuplines(iLine) = "Special Condition: Closed"
                ListItemData(iLine) = jctjetpumplistItems.jctjetpumpSpecialCondition
        End Select

        If .PRatioZeroFlowRatio > 0 Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpPRatioZero
            popuplines(iLine) = "P Ratio @ Zero Flow= " & ToSTR(.PRatioZeroFlowRatio)
        ElseIf TypeFlag = 2 Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpPRatioZero
            popuplines(iLine) = "P Ratio @ Zero Flow= " & sUnspecified
        End If

        If .PRatioMaxFlowRatio > 0 Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpPRatioMax
            popuplines(iLine) = "P Ratio @ Max Flow= " & ToSTR(.PRatioMaxFlowRatio)
        ElseIf TypeFlag = 2 Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpPRatioMax
            popuplines(iLine) = "P Ratio @ Max Flow= " & sUnspecified
        End If

        If .MaxFlowRatio > 0 Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpMaxFlow
            popuplines(iLine) = "Max Flow Ratio= " & ToSTR(.MaxFlowRatio)
        ElseIf TypeFlag = 2 Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpMaxFlow
            popuplines(iLine) = "Max Flow Ratio= " & sUnspecified
        End If

        ' Flow and pressure count as set only when units are chosen and the value is above zero.
        If .SupplyFlowUnits <> "None" And .SupplyFlow > 0 Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpSupplyFlow
            popuplines(iLine) = "Supply Flow = " & ToSTR(.SupplyFlow) & " " & .SupplyFlowUnits
        ElseIf TypeFlag = 2 Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpSupplyFlow
            popuplines(iLine) = "Supply Flow = " & sUnspecified
        End If

        If .SupplyPressureUnits <> "None" And .SupplyPressure > 0 Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpSupplyPressure
            popuplines(iLine) = "Supply Pressure = " & ToSTR(.SupplyPressure) & " " & .SupplyPressureUnits
        ElseIf TypeFlag = 2 Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpSupplyPressure
            popuplines(iLine) = "Supply Pressure = " & sUnspecified
        End If

        If .SupplyTemperatureUnits <> "None" Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpSupplyTemp
            popuplines(iLine) = "Supply Temperature = " & ToSTR(.SupplyTemperature) & " " & .SupplyTemperatureUnits
        ElseIf TypeFlag = 2 And IsHeatTransferModeled() Then
            iLine = iLine + 1
            ListItemData(iLine) = jctjetpumplistItems.jctjetpumpSupplyTemp
            popuplines(iLine) = "Supply Temperature = " & sUnspecified
        End If

        '----------OptFlag values-----------------
        'Idented values need to be output without sizing
        '1=HP only in optimization (spc cond=optimize; costdbindex = 0; if valve in optimization, then jhi(2)=3
        '2=HP only in report (spc cond <> optimize; costdbindex = 0)
        '3=Other options in optimization (spc cond = optimize; costdbindex filled)
        '  4=Other options in report (spc cond <> optimize; costdbindex filled)
        '5-User deactivated pipe during optimization
        '6=Other options in optimization include valve with constraints.  Needed for message output in tank and compressor subroutines.
        If IsAutomatedSizingUsedAny() Then
            Select Case .mvarOptimizeFlag 'Had to break out a sizing line (#5) to work with new optimization code
                Case 5
                    iLine = iLine + 1
                    ListItemData(iLine) = jctjetpumplistItems.jctjetpumplistOptFlag
                    popuplines(iLine) = "Sizing Level= Sized"
                Case 2, 3
                    iLine = iLine + 1
                    ListItemData(iLine) = jctjetpumplistItems.jctjetpumplistOptFlag
                    If .mvarOptimizeFlag = 3 Then
                        popuplines(iLine) = "Sizing Level= Cost Used in Sizing"
                    Else
                        popuplines(iLine) = "Sizing Level= Cost Report Only"
                    End If
                Case Else
                    iLine = iLine + 1
                    ListItemData(iLine) = jctjetpumplistItems.jctjetpumplistOptFlag
                    popuplines(iLine) = "Sizing Level= None"
            End Select
        Else
            ' Without automated sizing, only flag 2 counts as included in the cost report.
            If ShowFullCostInfo() = True Then
                Select Case .mvarOptimizeFlag
                    Case 2
                        iLine = iLine + 1
                        ListItemData(iLine) = jctjetpumplistItems.jctjetpumplistOptFlag
                        popuplines(iLine) = "Cost Report= Included"
                    Case Else
                        iLine = iLine + 1
                        ListItemData(iLine) = jctjetpumplistItems.jctjetpumplistOptFlag
                        popuplines(iLine) = "Cost Report= Not Included"
                End Select
            End If
        End If
    End With
    NumJctTypePopUpLines = iLine
    Return popuplines

End Function
Public Sub CopyOptimizationData(ByRef OtherJetPump As CJctJetPump)
    If EXE_Mode Then On Error Resume Next

    With OtherJetPump
        mvarOptimizeFlag = .OptimizeFlag
    End With

End Sub
Public Sub CopyJctTypeFrom(ByRef OtherJct As CJctCommon)
'DESC:  This routine is used to copy all jet pump specific items to the current jet pump class
    If EXE_Mode Then On Error Resume Next

    ' JET_PUMP (18) is the same index used for JctTypeName in Class_Initialize_Renamed; other junction
    ' types leave this object unchanged. JctCostDBDesc is not copied.
    If OtherJct.JctType = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP Then
        With OtherJct.JJetPump
            PRatioZeroFlowRatio = .PRatioZeroFlowRatio
            PRatioMaxFlowRatio = .PRatioMaxFlowRatio
            MaxFlowRatio = .MaxFlowRatio
            SupplyFlowType = .SupplyFlowType
            SupplyFlow = .SupplyFlow
            SupplyFlowUnits = .SupplyFlowUnits
            SupplyPressureType = .SupplyPressureType
            SupplyPressure = .SupplyPressure
            SupplyPressureUnits = .SupplyPressureUnits
            SupplyTemperature = .SupplyTemperature
            SupplyTemperatureUnits = .SupplyTemperatureUnits
            Me.CopyOptimizationData(OtherJct.JJetPump)
        End With
    End If

End Sub
Public Function JctConnectionsOK(ByRef Parent As CJctCommon) As Boolean
    'DESC: This routine compares the number of connected pipes and name
    '      found in the Parent object to the required number and compares
    '      with the directions found in the junction type module
    JctConnectionsOK = True

    '***Check if parent puts in enough pipes***
    If Parent.NumberOfPipes <> 2 Then JctConnectionsOK = False
    ' Exactly one of the two pipe numbers must be negative. For example 5 and -7 give 1 + (-1) = 0
    ' and pass, while 5 and 7 give 2 and fail. The DESC above ties the sign to pipe direction.
    If Math.Sign(Parent.PipeNumber(1)) + Math.Sign(Parent.PipeNumber(2)) <> 0 Then JctConnectionsOK = False
    ' Two zero pipe numbers also sum to zero, so pipe 1 must be nonzero. Together with the sum
    ' check, this forces both numbers to be nonzero with opposite signs.
    If Parent.PipeNumber(1) = 0 Then JctConnectionsOK = False


    ' This is synced to the parent's pipe count even when the checks above fail.
    If NumJctTypePipes <> Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes

    ' Records the connection result as a status entry that is read back through
    ' GetPropertyDefinedString.
    mvarNumPropDefs = mvarNumPropDefs + 1
    mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
    If JctConnectionsOK Then
        mvarPropDefStatus(mvarNumPropDefs) = 1
    Else
        mvarPropDefStatus(mvarNumPropDefs) = 0
    End If
End Function
Public Function JctPropertiesOK(ByRef Parent As CJctCommon, ByRef AllowExtendedResults As Boolean) As Boolean
    '**Checks if all the local properties are filled or not
    'NOTE: This code does create a report, but no other action is required.
  'Check if the local properties are all filled
    JctPropertiesOK = True

    With Me
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "P Ratio @ Zero Flow"
        ' Only strictly positive ratios count as defined; both the -1 set by InitializeJctType and
        ' a zero fail.
        If .PRatioZeroFlowRatio <= 0 Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "P Ratio @ Max Flow"
        If .PRatioMaxFlowRatio <= 0 Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Max Flow Ratio"
        If .MaxFlowRatio <= 0 Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Supply Pressure"
        ' Supply pressure and flow are judged only by their units string, not by the value. A zero
        ' value with units passes here, while FillJctTypeGrid and FillJctTypePopUp show it as
        ' unspecified.
        If .SupplyPressureUnits = "None" Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Supply Flow"
        If .SupplyFlowUnits = "None" Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        ' Supply temperature is required only when heat transfer is modeled. It is checked with
        ' UnitsExist rather than the "None" comparison used above.
        If IsHeatTransferModeled() = True Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Supply Temperature"
            If UnitsExist(.SupplyTemperatureUnits) = False Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

    End With
End Function
Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
'DESC:  This function is used by DataComp() when an external file is
'       being imported and the parent sends all data even if it matches
'       the source (calling it scenario).  The function will compare one
'       junction property to a the Parent properties.  The function will
'       then send back any data that is different and just return an empty
'       string if the data is identical.
    Dim ScenarioDataSource As datasourceEnum
    Dim ScenarioErr As Integer, ParentErr As Integer
    Dim SlotNumber As Integer
    Dim ScenarioFluidString As String, ParentFluidString As String

    If EXE_Mode Then On Error Resume Next
    ' This stays empty when every slot matches; CompareDataString appends to it for slots that
    ' differ.
    BuildJctTypeScenarioData = ""
    'Note: If IID is not set (Function called from the project data failed?, use the appnum settings in the current version
    If ScenarioAppNum < 0 Then
        ' A negative ScenarioAppNum means no application number was supplied. Both versions then
        ' take this type's current version, and because they are ByRef the caller sees the change.
        ScenarioDataVer = JctTypeVerNum
        ParentDataVer = JctTypeVerNum
    End If

    ' The first eleven slots are the fields BuildJctTypeData always writes, in the same order.
    ' Reading a different count would misalign IPos and ParentPos for every later slot.
    SlotNumber = 1
    'Get first eleven items that are defined in the header
    Do
        'get string data assumes a comma separator type
        GetStringData(ScenarioString, IPos, SepType, ScenarioFluidString, ScenarioErr, True)
        GetStringData(ParentString, ParentPos, SepType, ParentFluidString, ParentErr, True)

        'If datastring is different, scenario and parent data source will be set accordingly
        Call CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioFluidString, ParentFluidString, ScenarioDataSource, JctTypeDataSource, ScenarioErr, ParentErr, 0)
        ' Only ActionType 4 records which scenario supplied a differing value.
        If ActionType = 4 And ScenarioDataSource = datasourceEnum.datasourceScenario Then
            Call SetDataOrigin(SlotNumber, ScenarioName)
        End If
        SlotNumber = SlotNumber + 1
    Loop Until SlotNumber > 11

    'Get the rest of the items - these are optional and can be different when scenario is compared with parent
    If ActionType <> 3 Then
        ' When ActionType is 3, slots 12 and 13 are neither read nor compared, so IPos and
        ' ParentPos are left just after slot 11.
        SlotNumber = 12
        Do
            GetStringData(ScenarioString, IPos, SepType, ScenarioFluidString, ScenarioErr, True)
            GetStringData(ParentString, ParentPos, SepType, ParentFluidString, ParentErr, True)
            Call CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioFluidString, ParentFluidString, ScenarioDataSource, JctTypeDataSource, ScenarioErr, ParentErr, 0)

            If ActionType = 4 And ScenarioDataSource = datasourceEnum.datasourceScenario Then
                Call SetDataOrigin(SlotNumber, ScenarioName)
            End If
            SlotNumber = SlotNumber + 1
        Loop Until SlotNumber > 13

    End If

End Function
Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
	If EXE_Mode Then On Error Resume Next

    Select Case SlotNumber
      ' Each of the three ratios has its own origin entry, starting at index 2. Indexes 0, 1 and
      ' 10 are never written here.
      Case 1 : mvarDataOrigin(2) = ScenarioName
      Case 2 : mvarDataOrigin(3) = ScenarioName
      Case 3 : mvarDataOrigin(4) = ScenarioName
      ' Slots follow the saved field order. Slots 4 to 6 are supply flow type, value and units and
      ' share one origin entry. Slots 7 to 9 do the same for supply pressure, and slots 10 and 11
      ' for supply temperature.
      Case 4, 5, 6 : mvarDataOrigin(5) = ScenarioName
      Case 7, 8, 9 : mvarDataOrigin(6) = ScenarioName
      Case 10, 11 : mvarDataOrigin(7) = ScenarioName
      ' Slots 12 and 13 are the optimize flag and the cost database description, which reach here
      ' only when ActionType is not 3.
      Case 12 : mvarDataOrigin(8) = ScenarioName
      Case 13 : mvarDataOrigin(9) = ScenarioName
    End Select
End Sub
Private Sub Class_Initialize_Renamed()

    'JCtTypename is pulled from the base enum list
    JctTypeName = JunctionTypeText(ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP)
    ' This must agree with JctConnectionsOK, which accepts exactly two pipes.
    mvarMaxNumPipes = 2
    mvarNumMDParameters = 0
    ' This also serves as the data version in BuildJctTypeScenarioData when no application number
    ' is given.
    JctTypeVerNum = 8
End Sub
Public Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
End Sub
''' <summary>
''' Lays out the descriptor as NumBefore common entries, then the five jet pump entries, then
''' NumAfter more common entries taken from CommonArray(NumBefore + 1) onward. For example, with
''' NumBefore = 3 and NumAfter = 2 there are 10 entries: the jet pump items fill 4 to 8, and
''' CommonArray(4) and (5) fill 9 and 10.
''' </summary>
Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
'DESC:  Allow each junction class module to add whatever parameters it wants
    If EXE_Mode Then On Error Resume Next

    Dim i As Integer
    ' This must equal the number of jet pump items assigned below. Supply temperature, sizing
    ' level and cost database are not in the default set.
    Dim NumParams As Integer = 5

    'ADD PARAMETERS HERE
    '-----Set the number of custom parameters than can be edited by the user----
    '(without adding 3 for NumBefore, MaxNumPipes, and SpcCond
    'NOTE: Lines with "AlwaysBuiltin" should NOT be included as setable options in NewRowObj
    mvarNumMDParameters = NumBefore + NumParams + NumAfter

    'Add the other common user defined parameters
    ReDim mvarMDParameters(mvarNumMDParameters)
    For i = 1 To NumBefore
      mvarMDParameters(i) = CommonArray(i) 'Load in first common parameter setting
    Next i

    mvarMDParameters(NumBefore + 1) = jctjetpumplistItems.jctjetpumpPRatioZero
    mvarMDParameters(NumBefore + 2) = jctjetpumplistItems.jctjetpumpPRatioMax
    mvarMDParameters(NumBefore + 3) = jctjetpumplistItems.jctjetpumpMaxFlow
    mvarMDParameters(NumBefore + 4) = jctjetpumplistItems.jctjetpumpSupplyFlow
    mvarMDParameters(NumBefore + 5) = jctjetpumplistItems.jctjetpumpSupplyPressure

    'For things like binning, input and output associations, special condition, etc.
    For i = 1 To NumAfter
      mvarMDParameters(NumBefore + NumParams + i) = CommonArray(NumBefore + i)
    Next i

    'Base class clears settings incase CBOModelDescriptor called during
    '   fluid change and must be initilized in fluid before called

End Sub
Public Sub ClearAllJctTypeMDParams()
    'DESC: Loops through=the model descriptors and sets the variables to
    '       false
    If EXE_Mode Then On Error Resume Next

    mvarNumMDParameters = 0
    ' Leaves a two-element array with no entries counted; SetJctTypeMDParam regrows it as items
    ' are added.
    ReDim mvarMDParameters(1)

End Sub
Private Sub Class_Terminate_Renamed()
    ' Releases the snapshot held for dialog cancel.
    mvarMDStore = Nothing
End Sub
Protected Overrides Sub Finalize()
    Class_Terminate_Renamed()
    MyBase.Finalize()
End Sub
Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)

End Sub

Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

End Sub
Public Sub TransientUpdate()

End Sub
''' <summary>
''' Rows are added in display order, and each one carries an item ID that CopyJctTypeDataFromGrid
''' switches on.
''' </summary>
Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As CJctCommon)
    'DESC: This routine fills or empties the junction grid depending on the jct
    '       type and the current optstep.
    'NOTE: When clearing the grid, do not empty the first columns
    If EXE_Mode Then On Error Resume Next

    Dim ConditionMet, HeaderMade As Boolean
    Dim sUnspecified As String = "Unspecified"

    HeaderMade = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Jet Pump Model", 0, 0, False)

  With Me
      If .PRatioZeroFlowRatio > 0 Then
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "P Ratio @ Zero Flow", ToSTR(.PRatioZeroFlowRatio), 0, jctjetpumplistItems.jctjetpumpPRatioZero, "", False, "")
      Else
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "P Ratio @ Zero Flow", sUnspecified, 0, jctjetpumplistItems.jctjetpumpPRatioZero, "", False, "")
      End If

      If .PRatioMaxFlowRatio > 0 Then
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "P Ratio @ Max Flow", ToSTR(.PRatioMaxFlowRatio), 0, jctjetpumplistItems.jctjetpumpPRatioMax, "", False, "")
      Else
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "P Ratio @ Max Flow", sUnspecified, 0, jctjetpumplistItems.jctjetpumpPRatioMax, "", False, "")
      End If

      If .MaxFlowRatio > 0 Then
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "Max Flow Ratio", ToSTR(.MaxFlowRatio), 0, jctjetpumplistItems.jctjetpumpMaxFlow, "", False, "")
      Else
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "Max Flow Ratio", sUnspecified, 0, jctjetpumplistItems.jctjetpumpMaxFlow, "", False, "")
      End If

      ' Flow and pressure rows show a value only when units exist and the value is above zero.
      If UnitsExist(.SupplyFlowUnits) And .SupplyFlow > 0 Then
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "Supply Flow", ToSTR(.SupplyFlow) & " " & .SupplyFlowUnits, 0, jctjetpumplistItems.jctjetpumpSupplyFlow, "", False, "")
      Else
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "Supply Flow", sUnspecified, 0, jctjetpumplistItems.jctjetpumpSupplyFlow, "", False, "")
      End If

      If UnitsExist(.SupplyPressureUnits) And .SupplyPressure > 0 Then
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "Supply Pressure", ToSTR(.SupplyPressure) & " " & .SupplyPressureUnits, 0, jctjetpumplistItems.jctjetpumpSupplyPressure, "", False, "")
      Else
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "Supply Pressure", sUnspecified, 0, jctjetpumplistItems.jctjetpumpSupplyPressure, "", False, "")
      End If

      ' The temperature row shows a value when units exist; otherwise it appears as Unspecified
      ' only if heat transfer is modeled.
      If UnitsExist(.SupplyTemperatureUnits) Then
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "Supply Temperature", ToSTR(.SupplyTemperature) & " " & .SupplyTemperatureUnits, 0, jctjetpumplistItems.jctjetpumpSupplyTemp, "", False, "")
      ElseIf IsHeatTransferModeled() Then
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "Supply Temperature", sUnspecified, 0, jctjetpumplistItems.jctjetpumpSupplyTemp, "", False, "")
      End If

      HeaderMade = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False)

      ' The common rows go after the Optional header and before the special condition row.
      Parent.FillEditGridJctCommon(GEGrid, Parent, False)

      Select Case Parent.SpecialCondition
          Case 0
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, jctjetpumplistItems.jctjetpumpSpecialCondition, "", False, "")
          Case 1
              ConditionMet = CommonControls.AddCheckBoxGridRow(GEGrid, "Special Condition", "Closed", 0, jctjetpumplistItems.jctjetpumpSpecialCondition, "", False, "")
      End Select
  End With

End Function
Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

End Sub
Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)

End Sub

''' <summary>
''' Returns 0 with empty units for every value type.
''' </summary>
Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single

    ReturnUnits = ""
    GetSolverValueInUserUnits = 0

End Function
Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String) As ChangeObjErrorEnum
    Dim ValueI4 As Integer
    If EXE_Mode Then On Error Resume Next

    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone

    Select Case PrameterID
        Case ChangeParamsEnum.prmPipeSpecialCond
            ' The value is only checked to be 0 or 1 here; this class does not store it.
            Select Case NewIntParam
                Case 0, 1
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone
                Case Else  'Not 0 or 1
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
            End Select

        Case ChangeParamsEnum.prmPipeOptLevel
            ' An optimize flag of -1 blocks any change through this routine.
            If OptimizeFlag <> -1 Then  'Set to -1 during the ChangeObj routine for nonopt runs that have a pipe level opt manually changed
                ValueI4 = OptimizeFlag
                ChangeIntegerValue(ChangeCode, NewIntParam, ValueI4, ChangeJctSpecificParams)
                If ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone Then
                    Select Case ValueI4
                        ' Only 0, 2 and 3 can be set here. Flag 5 (Sized) and any other value is
                        ' rejected, and the flag keeps its old value.
                        Case 0, 2, 3
                            OptimizeFlag = ValueI4
                        Case Else
                            ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End Select
                End If
            Else
                ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
            End If

        Case Else
            ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrInvalidParamID
    End Select

    End Function
    ''' <summary>
    ''' This currently returns the ID unchanged.
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        Dim I4Param As Integer
        'Use this code if the MD I4's have ever changed.  Modify the select case to match prior to the new numbers
        ' and new numbers after the case statement.
        I4Param = OldI4Param
        ConvertI4MDParam = OldI4Param
    End Function
    ''' <summary>
    ''' These IDs are also stored in the model descriptor list, the grid row data and the pop-up
    ''' item data, so renumbering changes what every lookup matches.
    ''' </summary>
    Private Enum jctjetpumplistItems
        'NOTE: This value must match that used on the OptStartup page used to select MD Parameters
        jctjetpumpSpecialCondition = 101 'Do not change this line or some other lines must be revised
        jctjetpumpPRatioZero = 102
        jctjetpumpPRatioMax = 103
        jctjetpumpMaxFlow = 104
        jctjetpumpSupplyFlow = 105
        jctjetpumpSupplyPressure = 106
        jctjetpumpSupplyTemp = 107
        jctjetpumplistOptFlag = 108
        jctjetpumplistCostDBDesc = 109
    End Enum
End Class
