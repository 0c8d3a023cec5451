''' <summary>The junction objects and lists the suggested-pump dialog works with.</summary>
Partial Module JUNCTION

    ''' <summary>The junction types by their solver type number.</summary>
    Friend Enum eJctTypes As Integer
        PumpJct = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP
    End Enum

    ''' <summary>Makes JctObj(Index) a new junction of JctType named Name; RetCode 0.</summary>
    Friend Sub CreateJctObject(ByVal Name As String, ByVal Index As Integer, ByVal JctType As Integer, ByVal Unused As Boolean, ByRef RetCode As Integer)
        If Index > UBound(JctObj) Then ReDim Preserve JctObj(Index)
        JctObj(Index) = New CJctCommon With {.JctIndex = Index}
        JctObj(Index).InitializeJctType(JctType)
        JctObj(Index).Name = Name
        RetCode = 0
    End Sub

    ''' <summary>Releases JctObj(Index); RetCode 0.</summary>
    Friend Sub DestroyJctObject(ByVal Index As Integer, ByVal Unused1 As Boolean, ByRef RetCode As Integer, ByVal Unused2 As Boolean)
        If Index <= UBound(JctObj) Then JctObj(Index) = Nothing
        RetCode = 0
    End Sub

    ''' <summary>Lists the model's junctions of JctType (value: the junction index).</summary>
    Friend Sub LoadJctsIntoList(ByVal List As RENVEVIACheckedListBox, ByVal JctType As Integer, ByVal Unused1 As Boolean, ByVal ExcludeNumber As Integer, ByVal Unused2 As Boolean, ByVal Unused3 As Boolean, ByVal Unused4 As Boolean, ByVal Unused5 As Boolean)
        List.BindStart()
        For i As Integer = 1 To MaxJctIndex
            If JctObj(i) IsNot Nothing AndAlso JctObj(i).JctType = JctType AndAlso JctObj(i).Number <> ExcludeNumber Then List.RENVEVIAListAdd(JctObj(i).NumberAndName(True), i)
        Next
        List.BindEnd()
    End Sub

    ''' <summary>Lists the databases the user can write to (value: the database index).</summary>
    Friend Sub LoadUserEngDBCombo(ByVal Combo As AFTComboBox, ByVal Unused1 As Integer, ByVal Unused2 As Boolean)
        Combo.BindStart()
        For DBNum As Integer = 1 To DatabaseObj.Count - 1
            If DatabaseObj(DBNum).DBSourceType <> 1 Then Combo.AFTListAdd(DatabaseObj(DBNum).FileName, DBNum)
        Next
        Combo.BindEnd()
    End Sub

    ''' <summary>Puts a copy of the raw data set into the model's raw data (RawDataManager) under its key.</summary>
    Friend Sub SetRawData(ByVal DataSet As CRawDataSet, ByVal Unused As Integer)
        If RawDataManager.CreateRawDataSet(DataSet.RefKey) = 0 Then RawDataManager.RawDataSet(RawDataManager.GetDataSetIndex(DataSet.RefKey)).ClearAllXYData()
        Dim Copy As CRawDataSet = RawDataManager.RawDataSet(RawDataManager.GetDataSetIndex(DataSet.RefKey))
        Copy.XUnits = DataSet.XUnits
        Copy.ResetNumYGroups(DataSet.NumYGroups)
        For Group As Integer = 1 To DataSet.NumYGroups
            Copy.YUnits(Group) = DataSet.YUnits(Group)
            For Row As Integer = 1 To DataSet.NumDataPoints
                Copy.AddXYData(DataSet.XValue(Row), DataSet.YValue(Row, Group), Group, Row, False)
            Next
        Next
    End Sub

End Module

Partial Module CUSTOM

    ''' <summary>Adds junction JctIndex's type data to the custom junction library as Name, from database DBNum; NewNum is its library index.</summary>
    Friend Sub AddCustomCompData(ByVal DBNum As Integer, ByVal JctIndex As Integer, ByVal Name As String, ByVal Unused As Integer, ByRef NewNum As Integer)
        NumCustomJcts += 1
        ReDim Preserve CustomJctObj(NumCustomJcts)
        CustomJctObj(NumCustomJcts) = New CCustomJct With {.CustomName = Name, .JctType = JctObj(JctIndex).JctType, .DBSourceNum = DBNum, .JctData = New CJctCommon}
        CustomJctObj(NumCustomJcts).JctData.InitializeJctType(JctObj(JctIndex).JctType)
        CustomJctObj(NumCustomJcts).JctData.CopyMeFrom(JctObj(JctIndex), 5)
        NewNum = NumCustomJcts
    End Sub

    ''' <summary>Gives the Count junctions JctNums (from 1) the type data of custom junction CustomIndex.</summary>
    Friend Sub UpdateCustomJcts(ByVal CustomIndex As Integer, ByVal Count As Integer, ByVal JctNums() As Integer, ByVal NewJct As Boolean, ByVal Unused As Boolean)
        For i As Integer = 1 To Count
            JctObj(JctNums(i)).SetInternalToCustomJct(CustomJctObj(CustomIndex))
        Next
    End Sub

End Module
