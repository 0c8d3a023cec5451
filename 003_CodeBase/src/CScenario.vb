''' <summary>
''' A scenario of the model: its name and parent (an index into the manager's scenarios, 0 for the
''' base scenario), the objects it holds (type, tag, sub type and name each), the system data it
''' saved, and whether it may be edited (ReadOnlyScenarioFlag above 0 means not).
''' </summary>
Friend Class CScenario

    Public Name As String = ""
    Public ParentIndex As Integer
    Public ReadOnlyScenarioFlag As Integer
    Public SavedSystemData As SystemProperties
    Friend Manager As CScenarioManager

    Private mvarObjects As New List(Of String())

    ''' <summary>The names of the scenario and its ancestors from the base on, joined by "\".</summary>
    Public ReadOnly Property FullPath() As String
        Get
            If ParentIndex < 1 OrElse Manager Is Nothing Then Return Name
            Return Manager.Scenario(ParentIndex).FullPath & "\" & Name
        End Get
    End Property

    Public Sub AddObject(ByVal ObjType As Integer, ByVal ObjTag As Integer, ByVal SubType As Integer, ByVal ObjName As String)
        mvarObjects.Add(New String() {CStr(ObjType), CStr(ObjTag), CStr(SubType), ObjName})
    End Sub

    Public Function NumObjects(ByVal ObjType As Integer) As Integer
        Return mvarObjects.FindAll(Function(o) o(0) = CStr(ObjType)).Count
    End Function

    ''' <summary>0-based index in the object list of the object of that type and tag, from StartIndex on (1-based), or -1.</summary>
    Public Function FindObjIndexInScenarioList(ByVal ObjType As Integer, ByVal ObjTag As Integer, ByVal StartIndex As Integer) As Integer
        For i As Integer = Math.Max(StartIndex, 1) - 1 To mvarObjects.Count - 1
            If mvarObjects(i)(0) = CStr(ObjType) AndAlso mvarObjects(i)(1) = CStr(ObjTag) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Field Field (JDS_TAG, JDS_SUBTYPE or JDS_NAME) of the junction at IndexInList.</summary>
    Public Function GetJctTagAndNameFromList(ByVal IndexInList As Integer, ByVal Field As Integer) As String
        Return mvarObjects(IndexInList)(Field)
    End Function

    ''' <summary>Takes the parent scenario's saved system data into SystemData; the base scenario has none.</summary>
    Public Sub SetSysPropsSameAsParent_Fathom(ByVal Section As Integer)
        If ParentIndex < 1 OrElse Manager Is Nothing Then Exit Sub
        SystemData.CopyMeFrom(Manager.Scenario(ParentIndex).SavedSystemData)
    End Sub

End Class
