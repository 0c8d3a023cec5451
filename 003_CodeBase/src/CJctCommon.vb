''' <summary>
''' A junction of the pipe network: the data all junction types share (number, name, elevation,
''' connected pipes, icon, design alerts) and its type's own data (JWeir, JJetPump, JVolBal), whose
''' ParentJctIndex points back at this junction's index in JctObj. Elevations are in
''' ElevationUnits; the connected pipes are indexes into PipeObj.
''' </summary>
Friend Class CJctCommon

    Public JctIndex As Integer
    Public Number As Integer
    Public Name As String = ""
    Public JctType As Integer
    Public JctTypeName As String = ""
    Public CustomName As String = ""
    Public SpecialCondition As Integer
    Public ThisIsATempObj As Boolean
    Public Selected As Boolean
    Public Elevation As Single
    Public ElevationOut As Single
    Public ElevationUnits As String = "None"
    Public SecondElevationUsed As Boolean
    Public InitialPressure As Single
    Public InitialPressureUnits As String = "None"
    Public InitialTemperature As Single
    Public InitialTemperatureUnits As String = "None"
    Public DesignFactor As Single = 1
    Public Notes As String = ""
    Public RawDataFileName As String = ""
    Public IconIndex As Integer
    Public IconRotation As Integer
    Public ImageSize As Integer
    ''' <summary>Fluid density at the junction, lbm/ft3, set by the solver.</summary>
    Public rho As Single
    Public TransientSpecialCondition As Integer
    Public MaxNumPipes As Integer

    Private mvarPipeIndex As New List(Of Integer)
    Private mvarDesignAlert As New List(Of Integer)
    Private mvarDesignAlertVersion As New List(Of Integer)

    ''' <summary>Messages of the junction's last checks (AddStringToErrorArray).</summary>
    Public ErrorArray As New List(Of String)

    Public JPump As New CJctPump
    Public JWeir As New CJctWeir
    Public JJetPump As New CJctJetPump
    Public JVolBal As New CJctVolBal
    Public JTeeWye As New CJctTeeWye
    Public JCheckValve As New CJctCheckValve

    ''' <summary>
    ''' Sets the junction type and starts its type data afresh; the type reports its name, pipe
    ''' count and special condition back.
    ''' </summary>
    Public Sub InitializeJctType(ByVal NewJctType As Integer)
        JctType = NewJctType
        JctTypeName = JunctionTypeText(JctType)
        Select Case JctType
            Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.WEIR
                JWeir = New CJctWeir
                JWeir.InitializeJctType(JctTypeName, MaxNumPipes, SpecialCondition)
            Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP
                JJetPump = New CJctJetPump
                JJetPump.InitializeJctType(JctTypeName, MaxNumPipes, SpecialCondition)
            Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.VOLUME_BALANCE
                JVolBal = New CJctVolBal
                JVolBal.InitializeJctType(JctTypeName, MaxNumPipes, SpecialCondition)
        End Select
        If SpecificJunctionType IsNot Nothing Then SpecificJunctionType.ParentJctIndex = JctIndex
    End Sub

    ''' <summary>The type data object of this junction's type (JWeir, JJetPump or JVolBal), or Nothing for a type that has none here.</summary>
    Public ReadOnly Property SpecificJunctionType() As Object
        Get
            Select Case JctType
                Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.WEIR
                    Return JWeir
                Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP
                    Return JJetPump
                Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.VOLUME_BALANCE
                    Return JVolBal
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    '--- connected pipes

    Public ReadOnly Property NumberOfPipes() As Integer
        Get
            Return mvarPipeIndex.Count
        End Get
    End Property

    ''' <summary>Index into PipeObj of connected pipe i (1-based), 0 when not set.</summary>
    Public ReadOnly Property PipeIndex(ByVal i As Integer) As Integer
        Get
            If i < 1 OrElse i > mvarPipeIndex.Count Then Return 0
            Return mvarPipeIndex(i - 1)
        End Get
    End Property

    ''' <summary>
    ''' Number of connected pipe i: positive for a pipe flowing in (upstream), negative for one
    ''' flowing out (downstream), 0 when no pipe is connected there.
    ''' </summary>
    Public Property PipeNumber(ByVal i As Integer) As Integer
        Get
            Dim Index As Integer = PipeIndex(i)
            If Index < 1 OrElse PipeObj Is Nothing OrElse Index > PipeObj.GetUpperBound(0) OrElse PipeObj(Index) Is Nothing Then Return 0
            Return If(PipeObj(Index).UpstreamJctIndex = JctIndex, -PipeObj(Index).Number, PipeObj(Index).Number)
        End Get
        Set(value As Integer)
            Do While mvarPipeIndex.Count < i
                mvarPipeIndex.Add(0)
            Loop
            mvarPipeIndex(i - 1) = PipeIndexFromNumber(Math.Abs(value))
        End Set
    End Property

    ''' <summary>Elevation in feet at connected pipe i: ElevationOut for the second pipe when used.</summary>
    Public ReadOnly Property PipeElevationFeet(ByVal i As Integer) As Single
        Get
            Dim Value As Single = If(i > 1 AndAlso SecondElevationUsed, ElevationOut, Elevation)
            Return CSng(Value * Convert_To_Feet(ElevationUnits))
        End Get
    End Property

    ''' <summary>
    ''' Adds a connection to the pipe of number PipeNum, or to the pipe at PipeIdx when PipeNum is
    ''' 0; an empty connection when both are 0. Returns the connection count.
    ''' </summary>
    Public Function AddPipe(ByVal PipeNum As Integer, ByVal PipeIdx As Integer, ByVal Unused As Boolean) As Integer
        mvarPipeIndex.Add(If(PipeNum > 0, PipeIndexFromNumber(PipeNum), PipeIdx))
        Return mvarPipeIndex.Count
    End Function

    ''' <summary>
    ''' Finds the pipes of PipeObj that start or end at this junction: the upstream ends (pipes
    ''' flowing in) first, then the downstream ones. Returns their count.
    ''' </summary>
    Public Function SetConnectedPipes(ByVal Unused As Boolean) As Integer
        mvarPipeIndex.Clear()
        If PipeObj Is Nothing Then Return 0
        For Pass As Integer = 1 To 2
            For i As Integer = 1 To PipeObj.GetUpperBound(0)
                If PipeObj(i) Is Nothing Then Continue For
                If (Pass = 1 AndAlso PipeObj(i).DownstreamJctIndex = JctIndex) OrElse (Pass = 2 AndAlso PipeObj(i).UpstreamJctIndex = JctIndex) Then
                    mvarPipeIndex.Add(i)
                End If
            Next
        Next
        Return mvarPipeIndex.Count
    End Function

    Private Shared Function PipeIndexFromNumber(ByVal PipeNum As Integer) As Integer
        If PipeObj Is Nothing Then Return 0
        For i As Integer = 1 To PipeObj.GetUpperBound(0)
            If PipeObj(i) IsNot Nothing AndAlso PipeObj(i).Number = PipeNum Then Return i
        Next
        Return 0
    End Function

    ''' <summary>"J12 (Name)", the name left out when empty; without the J when not WithPrefix.</summary>
    Public Function NumberAndName(Optional ByVal WithPrefix As Boolean = True, Optional ByVal Unused1 As Integer = 1, Optional ByVal Unused2 As Boolean = False) As String
        NumberAndName = If(WithPrefix, "J", "") & CStr(Number)
        If Name.Trim <> "" Then NumberAndName &= " (" & Name.Trim & ")"
    End Function

    Public Sub AddStringToErrorArray(ByVal Message As String)
        ErrorArray.Add(Message)
    End Sub

    ''' <summary>The pump configuration (1-based) whose raw data file is RefKey, or 0.</summary>
    Public Function GetRawDataConfigIndex(ByVal RefKey As String) As Integer
        For i As Integer = 1 To JPump.NumConfigs
            If JPump.PumpConfig(i).RawDataFileName = RefKey Then Return i
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Adds the rows of the data all junctions share to the global edit grid, each unchecked: the
    ''' junction types then relabel or add their own rows.
    ''' </summary>
    Public Sub FillEditGridJctCommon(ByVal Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Parent As CJctCommon, ByVal Unused As Boolean)
        AddCheckBoxGridHeaderSection(Grid, "Junction", 0, 0, False)
        AddCheckBoxGridRow(Grid, "Inlet Elevation", CStr(Parent.Elevation), 0, 1, Parent.ElevationUnits, False, "")
        AddCheckBoxGridRow(Grid, "Outlet Elevation", CStr(Parent.ElevationOut), 0, 2, Parent.ElevationUnits, False, "")
        AddCheckBoxGridRow(Grid, "Initial Pressure", CStr(Parent.InitialPressure), 0, 3, Parent.InitialPressureUnits, False, "")
        AddCheckBoxGridRow(Grid, "Initial Temperature", CStr(Parent.InitialTemperature), 0, 4, Parent.InitialTemperatureUnits, False, "")
        AddCheckBoxGridRow(Grid, "Design Factor", CStr(Parent.DesignFactor), 0, 5, "", False, "")
    End Sub

    ''' <summary>Lists in the spec window's status list what the junction still lacks (its undefined properties).</summary>
    Public Sub ShowSpecWindowStatus(ByVal StatusList As AFTListBox)
        Dim Line As Integer = -2
        Dim Text As String = ""
        StatusList.BindStart()
        If SpecificJunctionType Is Nothing Then StatusList.BindEnd() : Exit Sub
        With SpecificJunctionType
            .GetPropertyDefinedString(Line, 0, True, Text)
            .JctConnectionsOK(Me)
            .JctPropertiesOK(Me, False)
            Line = 0
            Do
                .GetPropertyDefinedString(Line, 0, True, Text)
                If Line = 0 Then Exit Do
                StatusList.AFTListAdd(Text)
            Loop
        End With
        StatusList.BindEnd()
    End Sub

    '--- design alerts

    Public ReadOnly Property NumDesignAlerts() As Integer
        Get
            Return mvarDesignAlert.Count
        End Get
    End Property

    Public ReadOnly Property DesignAlert(ByVal i As Integer) As Integer
        Get
            Return mvarDesignAlert(i - 1)
        End Get
    End Property

    Public ReadOnly Property DesignAlertVals(ByVal i As Integer) As Integer
        Get
            Return mvarDesignAlert(i - 1)
        End Get
    End Property

    Public ReadOnly Property DesignAlertVersion(ByVal i As Integer) As Integer
        Get
            Return mvarDesignAlertVersion(i - 1)
        End Get
    End Property

    Public Sub AddDesignAlert(ByVal SetID As Integer, ByVal Version As Integer, Optional ByVal ObjType As Integer = 0)
        If Not mvarDesignAlert.Contains(SetID) Then
            mvarDesignAlert.Add(SetID)
            mvarDesignAlertVersion.Add(Version)
        End If
    End Sub

    Public Sub ClearAllDesignAlerts()
        mvarDesignAlert.Clear()
        mvarDesignAlertVersion.Clear()
    End Sub

    ''' <summary>Adds (Checked) or removes the design alert SetID.</summary>
    Public Sub UpdateDesignAlertUsage(ByVal SetID As Integer, ByVal Checked As Boolean)
        Dim i As Integer = mvarDesignAlert.IndexOf(SetID)
        If Checked AndAlso i < 0 Then
            AddDesignAlert(SetID, 2)
        ElseIf Not Checked AndAlso i >= 0 Then
            mvarDesignAlert.RemoveAt(i)
            mvarDesignAlertVersion.RemoveAt(i)
        End If
    End Sub

    '--- copy and build

    ''' <summary>
    ''' Copies the other junction. CopyCommand diCommand_RAW_DATA_FILE_NAME copies the raw data file
    ''' name only, 5 (same-as data) the type data only, 9 (cost data) the type's optimization data
    ''' only; any other command copies all data. This junction keeps its own JctIndex.
    ''' </summary>
    Public Sub CopyMeFrom(ByVal OtherJct As CJctCommon, Optional ByVal CopyCommand As Integer = 1)
        If OtherJct Is Nothing Then Exit Sub
        Select Case CopyCommand
            Case diCommand_RAW_DATA_FILE_NAME
                RawDataFileName = OtherJct.RawDataFileName
                Exit Sub
            Case 5
                CopyJctTypeFrom(OtherJct)
                Exit Sub
            Case 9
                Select Case OtherJct.JctType
                    Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.WEIR
                        JWeir.CopyOptimizationData(OtherJct.JWeir)
                    Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP
                        JJetPump.CopyOptimizationData(OtherJct.JJetPump)
                End Select
                Exit Sub
        End Select
        Number = OtherJct.Number
        Name = OtherJct.Name
        JctTypeName = OtherJct.JctTypeName
        CustomName = OtherJct.CustomName
        SpecialCondition = OtherJct.SpecialCondition
        TransientSpecialCondition = OtherJct.TransientSpecialCondition
        Elevation = OtherJct.Elevation
        ElevationOut = OtherJct.ElevationOut
        ElevationUnits = OtherJct.ElevationUnits
        SecondElevationUsed = OtherJct.SecondElevationUsed
        InitialPressure = OtherJct.InitialPressure
        InitialPressureUnits = OtherJct.InitialPressureUnits
        InitialTemperature = OtherJct.InitialTemperature
        InitialTemperatureUnits = OtherJct.InitialTemperatureUnits
        DesignFactor = OtherJct.DesignFactor
        Notes = OtherJct.Notes
        RawDataFileName = OtherJct.RawDataFileName
        IconIndex = OtherJct.IconIndex
        IconRotation = OtherJct.IconRotation
        ImageSize = OtherJct.ImageSize
        MaxNumPipes = OtherJct.MaxNumPipes
        mvarPipeIndex = New List(Of Integer)(OtherJct.mvarPipeIndex)
        mvarDesignAlert = New List(Of Integer)(OtherJct.mvarDesignAlert)
        mvarDesignAlertVersion = New List(Of Integer)(OtherJct.mvarDesignAlertVersion)
        CopyJctTypeFrom(OtherJct)
    End Sub

    Private Sub CopyJctTypeFrom(ByVal OtherJct As CJctCommon)
        If JctType <> OtherJct.JctType Then InitializeJctType(OtherJct.JctType)
        Select Case JctType
            Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.WEIR
                JWeir.CopyJctTypeFrom(OtherJct)
            Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP
                JJetPump.CopyJctTypeFrom(OtherJct)
            Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.VOLUME_BALANCE
                JVolBal.CopyJctTypeFrom(OtherJct)
            Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP
                JPump.CopyJctTypeFrom(OtherJct)
        End Select
    End Sub

    ''' <summary>
    ''' The junction as one comma separated group: the common data, the connected pipe numbers,
    ''' then the type data (its custom part only when CustomJctDataOnly). WithOutputData adds the
    ''' solver's density, which output depends on.
    ''' </summary>
    Public Function BuildData(Optional ByVal CustomJctDataOnly As Boolean = False, Optional ByVal WithOutputData As Boolean = False) As String
        Dim s As New System.Text.StringBuilder
        s.Append(CDecimalWrite(Number) & "," & RemoveFluidComma(Name) & "," & CDecimalWrite(JctType) & "," & RemoveFluidComma(CustomName))
        s.Append("," & CDecimalWrite(Elevation) & "," & ElevationUnits & "," & CDecimalWrite(ElevationOut) & "," & CDecimalWrite(CInt(SecondElevationUsed)))
        s.Append("," & CDecimalWrite(InitialPressure) & "," & InitialPressureUnits & "," & CDecimalWrite(InitialTemperature) & "," & InitialTemperatureUnits)
        s.Append("," & CDecimalWrite(DesignFactor) & "," & CDecimalWrite(SpecialCondition) & "," & RemoveFluidComma(RawDataFileName))
        s.Append("," & CDecimalWrite(IconIndex) & "," & CDecimalWrite(IconRotation) & "," & CDecimalWrite(ImageSize))
        s.Append("," & CDecimalWrite(NumberOfPipes))
        For i As Integer = 1 To NumberOfPipes
            s.Append("," & CDecimalWrite(PipeNumber(i)))
        Next
        Select Case JctType
            Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.WEIR
                s.Append(JWeir.BuildJctTypeData(CustomJctDataOnly))
            Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP
                s.Append(JJetPump.BuildJctTypeData(CustomJctDataOnly))
            Case ArrowAPI.GlobalDeclarationsJunctionTypeEnum.VOLUME_BALANCE
                s.Append(JVolBal.BuildJctTypeData(CustomJctDataOnly))
        End Select
        If WithOutputData Then s.Append("," & CDecimalWrite(rho))
        Return s.ToString()
    End Function

    ''' <summary>Reads type data as BuildJctTypeData of this junction's type wrote it.</summary>
    Public Sub ParseJctTypeData(ByVal DataString As String, ByVal CustomJctDataOnly As Boolean)
        Dim IPos As Integer = 2
        Dim ErrFlag As Integer
        If SpecificJunctionType Is Nothing Then Exit Sub
        SpecificJunctionType.ParseJctTypeData(DataString, IPos, sepTypeEnum.sepTypeComma, CustomJctDataOnly, 0, ErrFlag)
    End Sub

    ''' <summary>
    ''' Called as a junction dialog closes: compares the junction's data with the strings built as
    ''' it opened. A change to output-dependent data while the model has output marks that output
    ''' to be cleared; any other change marks the model not saved with its output (if any) kept; no
    ''' change leaves the model's saved state as it is.
    ''' </summary>
    Public Function GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(ByVal OutputDependentStringOnEntry As String, ByVal FullStringOnEntry As String) As ModelSaveFlagEnum
        Dim OutputDependentChange As Boolean = BuildData(False, True) <> OutputDependentStringOnEntry
        If OutputDependentChange AndAlso OutputData.IsThereOutput Then Return ModelSaveFlagEnum.MODEL_CLEAR_OUTPUTS
        If OutputDependentChange OrElse BuildData(False, False) <> FullStringOnEntry Then Return ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        Return ModelSavedFlag
    End Function

    ''' <summary>Takes the custom junction's name and type data into this junction.</summary>
    Public Sub SetInternalToCustomJct(ByVal CustomJct As CCustomJct)
        CustomName = CustomJct.CustomName
        If CustomJct.JctData IsNot Nothing Then CopyJctTypeFrom(CustomJct.JctData)
    End Sub

End Class
