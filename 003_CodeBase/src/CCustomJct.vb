''' <summary>
''' A custom junction of the library (CustomJctObj): a named junction type whose type data
''' (CustomData, as BuildJctTypeData writes it) SetUpCustomData loads into JctData for a junction
''' to take in, and UnloadCustomData releases again.
''' </summary>
Friend Class CCustomJct

    Public CustomName As String = ""
    Public JctType As Integer
    Public DBSourceNum As Integer
    Public CustomData As String = ""
    Public JctData As CJctCommon

    Public Sub SetUpCustomData(ByVal RepeatFlag As Integer, ByVal RepeatID As String)
        JctData = New CJctCommon
        JctData.InitializeJctType(JctType)
        If CustomData <> "" Then JctData.ParseJctTypeData(CustomData, True)
    End Sub

    Public Sub UnloadCustomData()
        JctData = Nothing
    End Sub

End Class
