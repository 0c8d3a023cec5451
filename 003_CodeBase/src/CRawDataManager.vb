' Keeps an ordered list of raw data sets, each with a unique string key, and records which objects
' in which scenarios refer to each set. Callers find a set by key with GetDataSetIndex and then
' add or remove object references through it. When a junction's set changes, references move
' between sets and the data is copied to the other junctions in the current scenario that share
' the set. Saving prunes sets that have no references, then writes a [RAW DATA SETS] section and a
' [RAW DATA REFERENCES] section with one line per set. Loading must read the sets section first,
' because the references reader reads one line for each set already created. Entries 1 to the
' count field are live and slot 0 of the array is never used.
Option Strict Off
Option Explicit On

''
''
'' Project:     Fathom
''
'' Module:      CRawDataManager
''
'' Description: The CRawDataManager class is used to handle setting
''              the locations and managing raw data. User input and
''              reading from file are also implimented in this code.
''
''
''
Friend Class CRawDataManager
    
    '$DESCRIPTION: Raw data sets used by model objects.
    Private mvarRawDataSet() As CodeBase.CRawDataSet
    
    '$DESCRIPTION: Number of raw data sets.
    Private mvarNumRawDataSets As Integer
    
    Friend Function IsObjectReferenced(ByRef SetKey As String, ByRef ObjTag As Integer) As Boolean

        ' When EXE_Mode is set, any runtime error below is skipped and execution resumes at the
        ' next statement, so the function returns whatever IsObjectReferenced held at that point,
        ' starting from False.
        If EXE_Mode Then On Error Resume Next
        
        '
        '----------------------------------------------------------
        ' Return true if the object is referenced. Its references
        ' are kept in the raw data set.
        '----------------------------------------------------------
        '
        Dim ObjSetIndex As Integer
        Dim Index As Integer
        Dim tmpRawData As CodeBase.CRawDataSet
        
        IsObjectReferenced = False
        
        ' A result of 0 means no set has this key; the function then returns False without
        ' scanning any references.
        ObjSetIndex = GetDataSetIndex(SetKey)
        If ObjSetIndex > 0 Then
            tmpRawData = mvarRawDataSet(ObjSetIndex)
            ' The first matching tag ends the scan, whatever scenario that reference belongs to,
            ' since only the tag is compared.
            For Index = 1 To tmpRawData.NumRefObjects
                If tmpRawData.RefObj(Index) = ObjTag Then
                    IsObjectReferenced = True
                    Exit For
                End If
            Next Index
            tmpRawData = Nothing
        End If
        
    End Function
    
    Friend Sub ChangeRawDataRefsOnDataSetChange(ByRef CurrentObjTag As Integer, ByRef CurrentObjType As Integer, ByRef OriginalKey As String, ByRef NewKey As String)

        If EXE_Mode Then On Error Resume Next
        
        '
        '--------------------------------------------------------------
        ' Called from CreateJunctionsFromInlet method, in which an
        ' inlet junction is changed from, say a basic to a pump. We
        ' need to handle the set reference change for the pump
        ' configurations in all scenarios in which the specified
        ' junction exists.
        '--------------------------------------------------------------
        '
        Dim IndexInList As Integer
        Dim ObjSubType As Integer
        Dim Index As Integer
        Dim RawDataIndex As Integer
        Dim JctIndex As Integer
        Dim ScenNum As Integer
        
        ' Every scenario is visited, but work is done only for those IsScenarioADescendantOf
        ' reports as under the current path and whose object list contains this type and tag;
        ' FindObjIndexInScenarioList gives -1 when it is absent.
        For ScenNum = 1 To COMPDATA.ScenarioMgr.NumScenarios
            If COMPDATA.ScenarioMgr.IsScenarioADescendantOf(COMPDATA.ScenarioMgr.Scenario(ScenNum).FullPath, COMPDATA.ScenarioMgr.CurrentPathName) Then
                IndexInList = COMPDATA.ScenarioMgr.Scenario(ScenNum).FindObjIndexInScenarioList(CurrentObjType, CurrentObjTag, 1)
                
                If IndexInList > -1 Then
                    
                    '
                    '--------------------------------------------------------------
                    ' Remove references to the OriginalKey and add references to
                    ' the NewKey, if NewSet is not empty. If it is empty, then
                    ' all references of the OriginalKey are removed.
                    '--------------------------------------------------------------
                    '
                    RawDataIndex = GetDataSetIndex(OriginalKey)
                    ' The old reference is removed for any object type, but new references are
                    ' added below only for junctions with a non-empty NewKey, so an empty NewKey
                    ' just drops the object from the old set in that scenario.
                    If RawDataIndex > 0 Then
                        mvarRawDataSet(RawDataIndex).RemoveRefObj(CurrentObjTag, ScenNum)
                    End If
                    
                    If CurrentObjType = OT_JUNCTION And Not EmptyString(NewKey) Then
                        ' The subtype comes from the scenario's own list entry, and
                        ' SetAllJctDataObj is called with this scenario and tag before
                        ' AllJctTypeObj is read in the checks below.
                        ObjSubType = CInteger(COMPDATA.ScenarioMgr.Scenario(ScenNum).GetJctTagAndNameFromList(IndexInList, JDS_SUBTYPE), False)
                        COMPDATA.ScenarioMgr.SetAllJctDataObj(ScenNum, CurrentObjTag)
                        Select Case ObjSubType
                            Case ANODE_PUMP
                                ' Every pump configuration is checked, so AddRawDataReference runs
                                ' once for each configuration whose file name equals NewKey; what
                                ' a repeated add does is left to AddRefObj.
                                For Index = 1 To AllJctTypeObj.JPump.NumConfigs
                                    If AllJctTypeObj.JPump.PumpConfig(Index).RawDataFileName = NewKey Then
                                        JctIndex = COMPDATA.RawDataManager.AddRawDataReference(NewKey, CurrentObjTag, ScenNum, OT_JUNCTION)
                                    End If
                                Next
                                
                            Case Else
                                ' Other subtypes hold a single raw data file name; a reference is
                                ' added only when it already names NewKey.
                                If AllJctTypeObj.RawDataFileName = NewKey Then
                                    JctIndex = COMPDATA.RawDataManager.AddRawDataReference(NewKey, CurrentObjTag, ScenNum, OT_JUNCTION)
                                End If
                        End Select
                    End If
                End If
            End If
        Next ScenNum
        
    End Sub
    
    '
    '--------------------------------------------------------------
    ' Summary: Handles RawData referencing
    ' Called From: MergeScenariosForm and ProjMergeForm
    ' Objects Affected:TJct and CRawDataManger
    '--------------------------------------------------------------
    '
    Friend Function AddRawDataReference(ByRef RefKey As String, ByRef RefObjTag As Integer, ByRef RefObjTagScenNum As Integer, ByRef RefObjType As Integer) As Integer
        
        If EXE_Mode Then On Error Resume Next

        Dim RefDataSetIndex As Integer

        ' Works on the shared COMPDATA.RawDataManager rather than Me. The result is -1 when the
        ' tag is 0, 0 when no set has RefKey, and otherwise whatever AddRefObj returns.
        RefDataSetIndex = COMPDATA.RawDataManager.GetDataSetIndex(RefKey)
        AddRawDataReference = 0
        If RefObjTag = 0 Then
            AddRawDataReference = -1
        Else
            If RefDataSetIndex > 0 Then AddRawDataReference = COMPDATA.RawDataManager.RawDataSet(RefDataSetIndex).AddRefObj(RefObjTag, RefObjTagScenNum, RefObjType)
        End If

    End Function

    Friend Sub DeleteAndShiftScenarioReferences(ByRef ScenarioIndex As Integer)
        
        If EXE_Mode Then On Error Resume Next
        
        Dim Index As Integer
        
        For Index = 1 To mvarNumRawDataSets
            ' The extra parentheses pass a copy of ScenarioIndex, so no set can change the
            ' caller's variable through ByRef.
            mvarRawDataSet(Index).DeleteAndShiftScenarioReferences((ScenarioIndex))
        Next Index
        
    End Sub
    
    Friend Sub PrintRawDataReferences(Optional ByRef StartSetNum As Integer = 0, Optional ByRef EndSetNum As Integer = 0)

        Dim Index As Integer
        Dim StartIndex As Integer
        Dim LastIndex As Integer

        '
        '---------------------------------------------------------------------
        ' Print RawData references for all loaded scenarios
        ' Handles parameter if passed in (for error checking).
        '---------------------------------------------------------------------
        '
        If StartSetNum <= 0 Then
            ' Range rules, for example with 5 sets: (0,0) prints sets 1 to 5, (3,0) prints only
            ' set 3, (2,4) prints 2 to 4, (4,2) prints nothing because the loop runs zero times,
            ' and (2,6) prints nothing.
            StartIndex = 1
            LastIndex = mvarNumRawDataSets
        Else
            StartIndex = StartSetNum
            If EndSetNum <= 0 Then
                LastIndex = StartSetNum
            Else
                LastIndex = EndSetNum
            End If
        End If
        ' Both bounds are checked before anything is printed, so an out-of-range request prints no
        ' part of the range; this method sets up no EXE_Mode error skipping.
        If StartIndex > mvarNumRawDataSets Or LastIndex > mvarNumRawDataSets Then
            Exit Sub
        End If
        For Index = StartIndex To LastIndex
            mvarRawDataSet(Index).PrintRawDataReferences()
        Next Index
        
    End Sub
    
    Friend Sub RemoveAllReferencesOfTag(ByRef ObjTag As Integer, ByRef ObjType As Integer, ByRef ScenarioIndex As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim Index As Integer
        Dim tmpSet As CodeBase.CRawDataSet

        '
        '--------------------------------------------------------
        ' For the specified object tag in the specified scenario,
        ' search for and remove references.
        '--------------------------------------------------------
        '
        For Index = 1 To mvarNumRawDataSets
            tmpSet = mvarRawDataSet(Index)
            ' Only sets whose RefObjType equals ObjType are touched, and only the reference for
            ' the given scenario is removed, so the same tag in other scenarios keeps its
            ' references.
            If tmpSet.RefObjType = ObjType Then
                tmpSet.RemoveRefObj(ObjTag, ScenarioIndex)
                
            End If
            tmpSet = Nothing
        Next Index

    End Sub

    Friend Sub RemoveRawDataReference(ByRef RefKey As String, ByRef RefObjTag As Integer, ByRef RefObjTagScenNum As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim RefDataSetIndex As Integer

        ' 
        '--------------------------------------------------------------
        ' Used when an object is destroyed
        '--------------------------------------------------------------
        '
        RefDataSetIndex = COMPDATA.RawDataManager.GetDataSetIndex(RefKey)
        ' An unknown key is ignored, so removing a reference to a set that was never created, or
        ' was already destroyed, does nothing; like AddRawDataReference, this goes through
        ' COMPDATA.RawDataManager.
        If RefDataSetIndex > 0 Then COMPDATA.RawDataManager.RawDataSet(RefDataSetIndex).RemoveRefObj(RefObjTag, RefObjTagScenNum)

    End Sub

    Friend Sub UpdateDataForAllReferences(ByRef CurrentObj As CJctCommon, ByRef CurrentObjType As Integer, ByRef OldRefKey As String, ByRef NewRefKey As String, Optional ByRef DataType As Integer = JCT_SET)

        If EXE_Mode Then On Error Resume Next
        
        Dim CfgIndex As Integer
        Dim JctIndex As Integer
        Dim RawDataIndex As Integer
        Dim RawDataNewIndex As Integer
        Dim RefIndex As Integer
        Dim Index As Integer
        Dim ObjTag As Integer
        Dim ScenNum As Integer
        Dim RefObjScenNum As Integer
        Dim ScenPath As String
        
        ' With an unchanged key both indexes point at one set and only the data copying below
        ' happens; with a new key, each reference in scope is also moved from the old set to the
        ' new one.
        If OldRefKey = NewRefKey Then
            
            RawDataNewIndex = GetDataSetIndex(NewRefKey)
            RawDataIndex = RawDataNewIndex
        
        Else
            
            RawDataNewIndex = GetDataSetIndex(NewRefKey)
            RawDataIndex = GetDataSetIndex(OldRefKey)
            
        End If
                
        ' Nothing is moved or copied unless both the old and the new key name existing sets.
        If RawDataNewIndex = 0 Or RawDataIndex = 0 Then Exit Sub
        
        ' Only junctions are handled; any other object type returns without changes.
        If CurrentObjType = OT_JUNCTION Then
            
            Index = 1
            ' NumRefObjects is re-read on each pass because moving a reference changes the old
            ' set's list. Index is advanced only where nothing is moved; where a reference is
            ' moved, progress depends on the removal taking the entry at Index out of the old
            ' list, so that the next entry takes its place.
            Do While Index <= Me.RawDataSet(RawDataIndex).NumRefObjects
                
                ObjTag = Me.RawDataSet(RawDataIndex).RefObj(Index)
                RefObjScenNum = Me.RawDataSet(RawDataIndex).RefObjectScenarioNum(Index)
                
                ' References from the current scenario are moved and their junctions updated.
                ' References from descendant scenarios are only moved, and references with a
                ' scenario number of 0 or less are stepped over.
                If RefObjScenNum = COMPDATA.ScenarioMgr.CurrentNumber Then
                    If RawDataIndex <> RawDataNewIndex Then
                        
                        '
                        '--------------------------------------------------------------
                        ' Remove reference to old set and replace with the new
                        ' reference here and in the pump configuration.
                        '--------------------------------------------------------------
                        '
                        Me.RemoveRawDataReference(OldRefKey, ObjTag, COMPDATA.ScenarioMgr.CurrentNumber)
                        RefIndex = Me.AddRawDataReference(NewRefKey, ObjTag, COMPDATA.ScenarioMgr.CurrentNumber, OT_JUNCTION)
                        
                    Else
                        '
                        '------------------------------------------------------------------
                        ' When Index = JctIndex, the set name has changed for the same set.
                        ' Consequently, we don't want to remove or add the reference.
                        ' We will increment the loop index in this case.
                        '------------------------------------------------------------------
                        '
                        Index = Index + 1
                    End If
                    
                    ' The junction that started the change and tag 0 are skipped. Example: if
                    ' junctions 4, 7 and 9 share a set in the current scenario and 4 is
                    ' CurrentObj, then 7 and 9 receive its data and the new key.
                    If Not ObjTag = CurrentObj.Number And ObjTag > 0 Then
                        JctIndex = JctIndexFromTag(ObjTag)
                        If JctIndex > 0 Then
                             
                            Select Case DataType
                                
                                Case JCT_SET
                                    ' The common junction data is copied with
                                    ' diCommand_RAW_DATA_FILE_NAME passed to CopyMeFrom, and then
                                    ' the file name is set to the new key explicitly.
                                    JctObj(JctIndex).CopyMeFrom(CurrentObj, diCommand_RAW_DATA_FILE_NAME)
                                    JctObj(JctIndex).RawDataFileName = NewRefKey
                                
                                Case JCT_TYPE_SPECIFIC_SET
                                    If JctObj(JctIndex).JctType = ANODE_PUMP Then
                                         
                                        ' For pumps the set belongs to one configuration:
                                        ' GetRawDataConfigIndex finds the one still naming
                                        ' OldRefKey, and 0 means none, so nothing is copied. The
                                        ' index is passed to CopyJctTypeFrom negated.
                                        CfgIndex = JctObj(JctIndex).GetRawDataConfigIndex(OldRefKey)
                                        If CfgIndex > 0 Then
                                            JctObj(JctIndex).JPump.CopyJctTypeFrom(CurrentObj, -CfgIndex)
                                            JctObj(JctIndex).JPump.PumpConfig(CfgIndex).RawDataFileName = NewRefKey
                                        End If
                                        
                                    End If
                            End Select
                            
                        End If
                        
                    End If
                    
                ElseIf RefObjScenNum > 0 Then
                    
                    ' Descendant scenarios get the reference moved, but no junction data is copied
                    ' for them here.
                    If COMPDATA.ScenarioMgr.IsScenarioADescendantOf(COMPDATA.ScenarioMgr.Scenario(RefObjScenNum).FullPath, COMPDATA.ScenarioMgr.CurrentPathName) Then
                        If RawDataIndex <> RawDataNewIndex Then
                            
                            '
                            '--------------------------------------------------------------
                            ' Remove reference to old set and replace with the new
                            ' reference here and in the pump configuration.
                            '--------------------------------------------------------------
                            '
                            Me.RemoveRawDataReference(OldRefKey, ObjTag, RefObjScenNum)
                            RefIndex = Me.AddRawDataReference(NewRefKey, ObjTag, RefObjScenNum, OT_JUNCTION)
                            
                        Else
                            '
                            '------------------------------------------------------------------
                            ' When Index = JctIndex, the set name has changed for the same set.
                            ' Consequently, we don't want to remove or add the reference.
                            ' We will increment the loop index in this case.
                            '------------------------------------------------------------------
                            '
                            Index = Index + 1
                        End If
                    Else
                        ' References from scenarios outside the current path are left alone.
                        Index = Index + 1
                    End If
                    
                Else
                    Index = Index + 1
                End If
            Loop
            
        End If
        
    End Sub
    
    Private Sub Class_Initialize_Renamed()
        ' A new manager has a count of 0; the array is first sized by the ReDim Preserve in
        ' CreateRawDataSet.
        mvarNumRawDataSets = 0
        
    End Sub
    
    ''' <summary>
    ''' Runs the initialization routine, so a new manager starts with no sets.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    
    Private Sub Class_Terminate_Renamed()
        ' Releases every set first, then the array itself.
        ClearAllRawDataSets()
        mvarRawDataSet = Nothing
        
    End Sub

    Default Friend ReadOnly Property RawDataSet(ByVal Index As Integer) As CodeBase.CRawDataSet
        Get
            If EXE_Mode Then On Error Resume Next
            
            ' Returns Nothing for any index outside 1 to the count, including 0, which is what
            ' GetDataSetIndex gives for an unknown key.
            If Index > 0 And Index <= mvarNumRawDataSets Then
                RawDataSet = mvarRawDataSet(Index)
            End If
            
        End Get
    End Property
    
    Friend ReadOnly Property NumRawDataSets() As Integer
        Get
            NumRawDataSets = mvarNumRawDataSets
        End Get
    End Property
    
    '
    '-----------------------------------------------------
    ' Summary: Write out the contents of all data sets
    ' enabled for writing in the set maaner (are
    ' ReferencedBySaveAs = true
    ' Called From: CScenarioManager.SaveAs
    '-----------------------------------------------------
    '
    Friend Sub WriteAllRawDataSets(ByRef FileNum As Integer)
        
        If EXE_Mode Then On Error Resume Next
        
        Dim Index As Integer
        Dim SetIndex As Integer
        
        ' Sets with no referencing objects are destroyed first, which also removes them from the
        ' loaded model. This makes the count written next equal the number of set lines that
        ' follow, and that count is what ReadAllRawDataSets reads back.
        ClearUnusedDataSets()
        PrintLine(FileNum, "")
        PrintLine(FileNum, "[RAW DATA SETS]")
        PrintLine(FileNum, "Number Raw Data Sets= " & ToSTR(mvarNumRawDataSets))
        For Index = 1 To mvarNumRawDataSets
            ' Each set writes one line; the reader takes the set's key from the first field of
            ' that line.
            PrintLine(FileNum, RawDataSet(Index).BuildDataSetData(True))
        Next Index
        
    End Sub
    
    '
    '-----------------------------------------------------
    ' Summary: Write out the junction raw data lines
    ' enabled for writing in the set maaner (were
    ' ReferencedBySaveAs = true)
    ' Called From: CScenarioManager.SaveAs
    '-----------------------------------------------------
    '
    Friend Sub WriteAllRawDataReferences(ByRef FileNum As Integer, ByRef OnlyIncludeScenariosWritten As Boolean)
        
        If EXE_Mode Then On Error Resume Next
        
        Dim Index As Integer
        Dim SetIndex As Integer
        Dim WriteLine As Boolean
        Dim RefDataString As String
        Dim RawRefString As String
        
        PrintLine(FileNum, "")
        PrintLine(FileNum, "[RAW DATA REFERENCES]")
        For Index = 1 To mvarNumRawDataSets
            ' One line is written per loaded set, in list order. ReadRawDataReferences reads back
            ' exactly as many lines as it has sets loaded, so this section lines up only when it
            ' is written for the same set list as the [RAW DATA SETS] section.
            PrintLine(FileNum, RawDataSet(Index).BuildDataSetReference(OnlyIncludeScenariosWritten))
        Next Index
        
    End Sub

    '
    '-----------------------------------------------------
    ' Summary: Reads the contents of the raw dataset from
    ' file
    ' Called From: CScenarioManager.OpenScenario
    '-----------------------------------------------------
    '
    Friend Sub ReadAllRawDataSets(ByRef FileNum As Integer)
        
        If EXE_Mode Then On Error Resume Next
        
        Dim iseterror As Integer
        Dim Index As Integer
        Dim CharPos As Integer
        Dim NumWritten As Integer
        Dim AString As String
        Dim ASetRefString As String
        Dim SetIndex As Integer
        Dim DelimiterType As Integer = 0
        
        FindHeading(FileNum, "[RAW DATA SETS]", iseterror, False, False)

        ' A missing heading, or an unreadable count below, returns without change; nothing here
        ' clears sets that are already loaded.
        If iseterror <> 0 Then Exit Sub

        ReadNumberOfItems(FileNum, "Number Raw Data Sets", NumWritten, iseterror, False)
        If iseterror <> 0 Then Exit Sub
        '
        '---------------------------------------------------------------------
        ' We cannot verify integrity by number of lines because a line can
        ' hold more than one ID set.
        '---------------------------------------------------------------------
        '
        For Index = 1 To NumWritten
            AString = NewLineInput(FileNum)
            AString = AString.Trim()
            CharPos = 1
            ' The key is read from the first field, then CharPos is reset so ParseDataSetData
            ' parses the whole line, key included.
            Call GetStringData(AString, CharPos, DelimiterType, ASetRefString, iseterror, True)
            
            ' CreateRawDataSet returns 0 for a key already present, so a duplicate line is not
            ' parsed and the existing set keeps its data.
            SetIndex = CreateRawDataSet(ASetRefString)
            
            If SetIndex > 0 Then
                CharPos = 1
                mvarRawDataSet(SetIndex).ParseDataSetData(AString, CharPos, True)
            End If
            
        Next Index
        '
        '---------------------------------------------------------------------
        ' Data sets were read in
        '---------------------------------------------------------------------
        '
        
    End Sub
    
    Friend Sub ReadRawDataReferences(ByRef FileNum As Integer)
        
        If EXE_Mode Then On Error Resume Next
        
        Dim iseterror As Integer
        Dim Index As Integer
        Dim CharPos As Integer
        Dim NumWritten As Integer
        Dim AString As String
        Dim SetRefString As String
        Dim SetIndex As Integer
        Dim DelimiterType As Integer = 0
        
        FindHeading(FileNum, "[RAW DATA REFERENCES]", iseterror, False, False)
        
        If iseterror <> 0 Then
            ' With no [RAW DATA REFERENCES] heading, no lines are read and
            ' SetRawDataRefForScenarios(0) is called on the scenario manager instead.
            COMPDATA.ScenarioMgr.SetRawDataRefForScenarios(0)
        Else
            ' One line is read per set already loaded, so ReadAllRawDataSets must run first. Lines
            ' are matched to sets by key, not by position, and a line with an unknown key is
            ' consumed and skipped.
            For Index = 1 To mvarNumRawDataSets
                AString = NewLineInput(FileNum)
                AString = AString.Trim()
                CharPos = 1
                Call GetStringData(AString, CharPos, DelimiterType, SetRefString, iseterror, True)
                
                SetIndex = GetDataSetIndex(SetRefString)
                If SetIndex > 0 Then
                    CharPos = 1
                    mvarRawDataSet(SetIndex).ParseDataSetReferences(AString, CharPos)
                End If
                
            Next Index
        End If
        
    End Sub
    
    Friend Function GetDataSetIndex(ByRef RefKey As String) As Integer
        
        If EXE_Mode Then On Error Resume Next
        
        Dim Index As Integer
        
        ' Linear scan in list order. CreateRawDataSet refuses duplicate keys, so the first match
        ' is the only one, and 0 means not found.
        For Index = 1 To mvarNumRawDataSets
            If RefKey = mvarRawDataSet(Index).RefKey Then
                GetDataSetIndex = Index
                Exit Function
            End If
        Next Index
        GetDataSetIndex = 0
        
    End Function
    
    Friend Sub DestroyRawDataSet(ByRef DataSetIndex As Integer)
        
        If EXE_Mode Then On Error Resume Next
        
        Dim Index As Integer
        
        ' Later sets shift down one slot, so any index held for them becomes stale. Example: with
        ' 4 sets, destroying set 2 moves 3 to 2 and 4 to 3, clears slot 4, sets the count to 3 and
        ' trims the array to slots 0 to 3.
        For Index = DataSetIndex To mvarNumRawDataSets - 1
            mvarRawDataSet(Index) = mvarRawDataSet(Index + 1)
        Next Index
        mvarRawDataSet(mvarNumRawDataSets) = Nothing
        mvarNumRawDataSets = mvarNumRawDataSets - 1
        ' When the last set goes, the array is not resized; the count of 0 keeps its leftover
        ' slots out of use.
        If mvarNumRawDataSets > 0 Then ReDim Preserve mvarRawDataSet(mvarNumRawDataSets)
        
    End Sub
    
    Friend Sub ClearAllRawDataSets()
        
        If EXE_Mode Then On Error Resume Next

        Dim DataSetIndex As Integer
        
        ' Slots are released but the array keeps its size; the ReDim Preserve in CreateRawDataSet
        ' resizes it to the new count on the next creation.
        For DataSetIndex = mvarNumRawDataSets To 1 Step -1
            mvarRawDataSet(DataSetIndex) = Nothing
        Next DataSetIndex
        mvarNumRawDataSets = 0
        
    End Sub
    
    Friend Function CreateRawDataSet(ByRef RefKey As String) As Integer
        
        If EXE_Mode Then On Error Resume Next
        
        Dim CreatedIndex As Integer
        
        CreatedIndex = GetDataSetIndex(RefKey)
        ' An existing key gives 0 rather than its index; callers that need the index use
        ' GetDataSetIndex.
        If CreatedIndex > 0 Then
            CreateRawDataSet = 0
        Else
            mvarNumRawDataSets = mvarNumRawDataSets + 1
            ' The array grows by one slot per set, with slot 0 unused, so the new set's index
            ' equals the new count.
            ReDim Preserve mvarRawDataSet(mvarNumRawDataSets)
            mvarRawDataSet(mvarNumRawDataSets) = New CodeBase.CRawDataSet
            mvarRawDataSet(mvarNumRawDataSets).RefKey = RefKey
            CreateRawDataSet = mvarNumRawDataSets
        End If
        
    End Function
    
    Friend Function GetNextRawDataRef() As String
        
        If EXE_Mode Then On Error Resume Next
        
        Dim cnt As Integer
        Dim Index As Integer
        Dim Test As Boolean
        
        cnt = 0
        ' Tries RDS1, RDS2 and so on, and returns the first name no set uses; for example, with
        ' RDS1 and RDS3 present it returns RDS2. At most count plus one tries are needed.
        Do
            cnt = cnt + 1
            GetNextRawDataRef = "RDS" & ToSTR(cnt)
            Test = True
            For Index = 1 To mvarNumRawDataSets
                If mvarRawDataSet(Index).RefKey = GetNextRawDataRef Then
                    Test = False
                    Exit For
                End If
            Next Index
        Loop Until Test = True
        
    End Function

    Friend Sub ClearAllReferences(ByRef ScenarioNum As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim Index As Integer
        Dim tmpSet As CodeBase.CRawDataSet

        For Index = 1 To mvarNumRawDataSets
            ' Each set drops its references for the given scenario. The sets themselves remain,
            ' even when left with none, until ClearUnusedDataSets runs.
            mvarRawDataSet(Index).ClearAllReferences(ScenarioNum)
        Next Index

    End Sub

    Friend Sub ClearUnusedDataSets()

        If EXE_Mode Then On Error Resume Next

        Dim SetIndex As Integer
        
        ' Walks backward because DestroyRawDataSet shifts later sets down; a forward walk would
        ' skip the set moved into a freed slot.
        For SetIndex = mvarNumRawDataSets To 1 Step -1
            If mvarRawDataSet(SetIndex).NumRefObjects = 0 Then
                Call DestroyRawDataSet(SetIndex)
            End If
        Next SetIndex

    End Sub

End Class
