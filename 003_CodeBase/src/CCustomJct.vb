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
    Private mvarRawData As New List(Of CRawDataSet)

    ''' <summary>The raw data sets of a custom pump, one a configuration (from 1).</summary>
    Public ReadOnly Property NumRawDataSets() As Integer
        Get
            Return mvarRawData.Count
        End Get
    End Property

    ''' <summary>The raw data set of configuration Index (from 1); setting one past the end adds it.</summary>
    Default Public Property CustomPumpRawDataObj(ByVal Index As Integer) As CRawDataSet
        Get
            Return mvarRawData(Index - 1)
        End Get
        Set(ByVal Value As CRawDataSet)
            If Index > mvarRawData.Count Then mvarRawData.Add(Value) Else mvarRawData(Index - 1) = Value
        End Set
    End Property

    Public Function IsThereRawData(ByVal Index As Integer) As Boolean
        Return Index >= 1 AndAlso Index <= mvarRawData.Count AndAlso mvarRawData(Index - 1) IsNot Nothing AndAlso mvarRawData(Index - 1).NumDataPoints > 0
    End Function

    Public Sub SetUpCustomData(ByVal RepeatFlag As Integer, ByVal RepeatID As String)
        JctData = New CJctCommon
        JctData.InitializeJctType(JctType)
        If CustomData <> "" Then JctData.ParseJctTypeData(CustomData, True)
    End Sub

    Public Sub UnloadCustomData()
        JctData = Nothing
    End Sub

End Class
