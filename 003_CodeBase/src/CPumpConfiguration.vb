''' <summary>
''' A configuration of a pump junction: the raw data file (set key) of its pump curve, and its
''' curves: head, NPSH and efficiency, each a curve fit (type 1: polynomial constants, from 0) or
''' raw data (type 2); the runout flow and the graph's largest flow, in the pump's flow units.
''' </summary>
Friend Class CPumpConfiguration
    Public RawDataFileName As String = ""
    Public CurveFitType As Integer = 1
    Public NPSHCurveFitType As Integer = 1
    Public EffCurveFitType As Integer = 1
    Public RunoutFlow As Single
    Public MaxGraphX As Single
    Private HeadConsts As New List(Of Single)
    Private NPSHConsts As New List(Of Single)
    Private EffConsts As New List(Of Single)

    Public Property CurveFitConstant(ByVal Index As Integer) As Single
        Get
            Return HeadConsts(Index)
        End Get
        Set(ByVal Value As Single)
            SetConstant(HeadConsts, Index, Value)
        End Set
    End Property

    ''' <summary>The NPSH curve's constants (the configuration's default indexer).</summary>
    Default Public Property NPSHCurveFitConstant(ByVal Index As Integer) As Single
        Get
            Return NPSHConsts(Index)
        End Get
        Set(ByVal Value As Single)
            SetConstant(NPSHConsts, Index, Value)
        End Set
    End Property

    Public Property EffCurveFitConstant(ByVal Index As Integer) As Single
        Get
            Return EffConsts(Index)
        End Get
        Set(ByVal Value As Single)
            SetConstant(EffConsts, Index, Value)
        End Set
    End Property

    Public ReadOnly Property NumCurveFitConsts() As Integer
        Get
            Return HeadConsts.Count
        End Get
    End Property

    Public ReadOnly Property NumNPSHCurveFitConsts() As Integer
        Get
            Return NPSHConsts.Count
        End Get
    End Property

    Public ReadOnly Property NumEffCurveFitConsts() As Integer
        Get
            Return EffConsts.Count
        End Get
    End Property

    ''' <summary>Whether the configuration has an NPSH curve (raw data, or curve-fit constants).</summary>
    Public ReadOnly Property NPSHDataExists() As Boolean
        Get
            Return NPSHCurveFitType = 2 OrElse NPSHConsts.Count > 0
        End Get
    End Property

    ''' <summary>Whether the configuration has an efficiency curve (raw data, or curve-fit constants).</summary>
    Public ReadOnly Property EfficiencyDataExists() As Boolean
        Get
            Return EffCurveFitType = 2 OrElse EffConsts.Count > 0
        End Get
    End Property

    Private Shared Sub SetConstant(ByVal Consts As List(Of Single), ByVal Index As Integer, ByVal Value As Single)
        Do While Consts.Count <= Index
            Consts.Add(0)
        Loop
        Consts(Index) = Value
    End Sub
End Class
