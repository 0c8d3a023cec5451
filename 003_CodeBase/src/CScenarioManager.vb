''' <summary>
''' The scenarios of the model (ScenarioMgr), 1-based, the first the base scenario; the active one
''' (CurrentNumber) and those selected for an export.
''' </summary>
Friend Class CScenarioManager

    Public CurrentNumber As Integer = 1
    Private mvarScenario As New List(Of CScenario)
    Private mvarSelected As New List(Of Integer)

    Public Sub New()
        AddScenario("Base Scenario", 0)
    End Sub

    Public Function AddScenario(ByVal Name As String, ByVal ParentIndex As Integer) As Integer
        mvarScenario.Add(New CScenario With {.Name = Name, .ParentIndex = ParentIndex, .Manager = Me})
        Return mvarScenario.Count
    End Function

    Public ReadOnly Property NumScenarios() As Integer
        Get
            Return mvarScenario.Count
        End Get
    End Property

    Public ReadOnly Property Scenario(ByVal Index As Integer) As CScenario
        Get
            Return mvarScenario(Index - 1)
        End Get
    End Property

    Public ReadOnly Property ActiveScenario() As CScenario
        Get
            Return Scenario(CurrentNumber)
        End Get
    End Property

    Public ReadOnly Property CurrentPathName() As String
        Get
            Return ActiveScenario.FullPath
        End Get
    End Property

    ''' <summary>True when Path is AncestorPath itself or lies below it.</summary>
    Public Function IsScenarioADescendantOf(ByVal Path As String, ByVal AncestorPath As String) As Boolean
        Return String.Equals(Path, AncestorPath, StringComparison.OrdinalIgnoreCase) OrElse
            Path.StartsWith(AncestorPath & "\", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' 1-based index, in the parent scenario's object list, of the object of that type and number,
    ''' or 0 when the active scenario has no parent or the parent has no such object.
    ''' </summary>
    Public Function FindParentArrayIndex(ByVal ObjType As Integer, ByVal ObjNumber As Integer) As Integer
        If ActiveScenario.ParentIndex < 1 Then Return 0
        Return Scenario(ActiveScenario.ParentIndex).FindObjIndexInScenarioList(ObjType, ObjNumber, 1) + 1
    End Function

    Public ReadOnly Property NumParentJcts() As Integer
        Get
            If ActiveScenario.ParentIndex < 1 Then Return 0
            Return Scenario(ActiveScenario.ParentIndex).NumObjects(OT_JUNCTION)
        End Get
    End Property

    Public Sub ClearSelectedScenarios()
        mvarSelected.Clear()
    End Sub

    Public Sub SelectScenario(ByVal Index As Integer)
        If Not mvarSelected.Contains(Index) Then mvarSelected.Add(Index)
    End Sub

    Public ReadOnly Property NumberOfSelectedScenarios() As Integer
        Get
            Return mvarSelected.Count
        End Get
    End Property

    Public ReadOnly Property SelectedScenario(ByVal i As Integer) As Integer
        Get
            Return mvarSelected(i - 1)
        End Get
    End Property

    ''' <summary>
    ''' Reads a raw data set at IPos of the scenario string and at ParentPos of the parent's; the
    ''' result is the scenario's set, and Source says whether it differs from the parent's.
    ''' </summary>
    Public Function BuildRawDataScenarioData(ByVal ActionType As Integer, ByRef IPos As Integer, ByVal ScenarioString As String, ByRef ParentPos As Integer, ByVal ParentString As String, ByVal SepType As Integer, ByRef Source As datasourceEnum, ByVal DefaultSource As datasourceEnum, ByVal ScenarioName As String) As String
        Dim ScenarioSet As New CRawDataSet, ParentSet As New CRawDataSet
        ScenarioSet.ParseDataSetData(ScenarioString, IPos)
        ParentSet.ParseDataSetData(ParentString, ParentPos)
        Source = If(ScenarioSet.HasDataChanged(ParentSet), datasourceEnum.datasourceScenario, DefaultSource)
        Return "," & ScenarioSet.BuildDataSetData(False)
    End Function

    ''' <summary>Gives each raw data set a reference from every junction of every scenario that uses it (scenario ScenNum only when above 0).</summary>
    Public Sub SetRawDataRefForScenarios(ByVal ScenNum As Integer)
        If JctObj Is Nothing Then Exit Sub
        For s As Integer = 1 To NumScenarios
            If ScenNum > 0 AndAlso s <> ScenNum Then Continue For
            For j As Integer = 1 To JctObj.GetUpperBound(0)
                If JctObj(j) Is Nothing OrElse JctObj(j).RawDataFileName = "" Then Continue For
                RawDataManager.AddRawDataReference(JctObj(j).RawDataFileName, JctObj(j).Number, s, OT_JUNCTION)
            Next
        Next
    End Sub

    ''' <summary>Loads AllJctTypeObj with the junction of that tag (its number), as the active scenario holds it.</summary>
    Public Sub SetAllJctDataObj(ByVal ScenNum As Integer, ByVal ObjTag As Integer)
        If JctObj Is Nothing Then Exit Sub
        For j As Integer = 1 To JctObj.GetUpperBound(0)
            If JctObj(j) IsNot Nothing AndAlso JctObj(j).Number = ObjTag Then
                AllJctTypeObj = New CJctCommon
                AllJctTypeObj.InitializeJctType(JctObj(j).JctType)
                AllJctTypeObj.CopyMeFrom(JctObj(j), 1)
                Exit Sub
            End If
        Next
    End Sub

End Class
