''' <summary>
''' The viscosity model of the system or of one pipe's fluid: the model, its constants (1-based,
''' with their units) and, for the non-Newtonian models fitted to measured data, the rheological
''' data set with the constants and slope of the NSL fit.
''' </summary>
Friend Class CViscosityModel

    Private Const MaxConstants As Integer = 4

    Public ViscosityModel As Integer
    Public PulpType As Integer
    Public NSLDataUsed As Integer
    Public NSLData As New CRawDataSet
    Public NSLConstant0 As Single
    Public NSLConstant1 As Single
    Public NSLSlopeConstant As Single
    Private mvarConstant(MaxConstants) As Single
    Private mvarConstantUnits() As String = {"None", "None", "None", "None", "None"}

    Public Property ViscosityConstant(ByVal Index As Integer) As Single
        Get
            Return mvarConstant(Index)
        End Get
        Set(ByVal Value As Single)
            mvarConstant(Index) = Value
        End Set
    End Property

    Public Property ViscosityConstantUnits(ByVal Index As Integer) As String
        Get
            Return mvarConstantUnits(Index)
        End Get
        Set(ByVal Value As String)
            mvarConstantUnits(Index) = Value
        End Set
    End Property

    ''' <summary>Constant Index + 1: GetValue(0) is the model's first constant.</summary>
    Public Function GetValue(ByVal Index As Integer) As Single
        Return mvarConstant(Index + 1)
    End Function

    Public Sub CopyMeFrom(ByVal OtherModel As CViscosityModel)
        If OtherModel Is Nothing Then Exit Sub
        ViscosityModel = OtherModel.ViscosityModel
        PulpType = OtherModel.PulpType
        NSLDataUsed = OtherModel.NSLDataUsed
        NSLData.CopyMeFrom(OtherModel.NSLData)
        NSLConstant0 = OtherModel.NSLConstant0
        NSLConstant1 = OtherModel.NSLConstant1
        NSLSlopeConstant = OtherModel.NSLSlopeConstant
        mvarConstant = CType(OtherModel.mvarConstant.Clone(), Single())
        mvarConstantUnits = CType(OtherModel.mvarConstantUnits.Clone(), String())
    End Sub

End Class
