''' <summary>
''' Merging a scenario's data string with its parent's, field by field, as the junction types'
''' BuildJctTypeScenarioData do it: the merged string takes the scenario's field, and the source
''' tells whether that field differs from the parent's (datasourceScenario) or not (the given
''' source). Counted lists (a count field, then that many fields) and raw data sets are read whole.
''' </summary>
Module ScenarioData

    Friend Sub CompareDataString(ByVal ActionType As Integer, ByRef Merged As String, ByVal ScenarioField As String, ByVal ParentField As String, ByRef Source As datasourceEnum, ByVal DefaultSource As datasourceEnum, ByVal ScenarioLength As Integer, ByVal ParentLength As Integer, ByVal CounterLength As Integer)
        Source = If(ScenarioField = ParentField, DefaultSource, datasourceEnum.datasourceScenario)
        Merged &= "," & ScenarioField
    End Sub

    ''' <summary>Takes the list counts from the count fields just read (scenario and parent).</summary>
    Friend Sub SetCounterFieldInfo(ByVal ActionType As Integer, ByVal Level As Integer, ByRef ScenarioCount As Integer, ByRef IPos As Integer, ByVal ScenarioString As String, ByRef ParentCount As Integer, ByRef ParentPos As Integer, ByVal ParentString As String, ByVal SepType As Integer, ByVal ScenarioField As String, ByVal ParentField As String, ByVal FieldLength As Integer, ByRef CounterLength As Integer, ByVal Unused As Integer)
        Integer.TryParse(ScenarioField, ScenarioCount)
        Integer.TryParse(ParentField, ParentCount)
        CounterLength = ScenarioCount
    End Sub

    ''' <summary>Reads the counted fields of both strings; the merged string takes the scenario's.</summary>
    Friend Sub CompareVariableDataString(ByVal ActionType As Integer, ByVal Level As Integer, ByVal Index As Integer, ByVal Unused1 As Integer, ByRef Merged As String, ByVal ScenarioCount As Integer, ByRef IPos As Integer, ByVal ScenarioString As String, ByVal ParentCount As Integer, ByRef ParentPos As Integer, ByVal ParentString As String, ByVal SepType As Integer, ByVal DefaultSource As datasourceEnum, ByVal ScenarioName As String, ByVal CounterLength As Integer, ByVal Unused2 As Boolean, ByVal Unused3 As Integer)
        Dim Field As String = "", Err As Integer
        For i As Integer = 1 To ParentCount
            GetStringData(ParentString, ParentPos, SepType, Field, Err)
        Next
        For i As Integer = 1 To ScenarioCount
            GetStringData(ScenarioString, IPos, SepType, Field, Err)
            Merged &= "," & Field
        Next
    End Sub

End Module
