''' <summary>
''' A named group of pipes and junctions (indexes into PipeObj and JctObj). A general group can
''' carry a fluid for its pipes (Apply): name, type, pressure and temperature with their units.
''' </summary>
Friend Class CGroup

    Friend Enum grouptypeEnum As Integer
        grouptypeGeneral = 0
    End Enum

    Public GroupName As String = ""
    Public GroupType As grouptypeEnum
    Public Apply As Boolean
    Public Fluidname As String = ""
    Public FluidType As Integer
    Public Pressure As Single
    Public PressureUnits As String = "None"
    Public Temperature As Single
    Public TemperatureUnits As String = "None"
    Public PipeList As New List(Of Integer)
    Public JctList As New List(Of Integer)

    Public Function NumPipes() As Integer
        Return PipeList.Count
    End Function

    Public Sub CopyMeFrom(ByVal OtherGroup As CGroup)
        GroupName = OtherGroup.GroupName
        GroupType = OtherGroup.GroupType
        Apply = OtherGroup.Apply
        CopyFluid(OtherGroup.Fluidname, OtherGroup.FluidType, OtherGroup.Pressure, OtherGroup.PressureUnits, OtherGroup.Temperature, OtherGroup.TemperatureUnits)
        PipeList = New List(Of Integer)(OtherGroup.PipeList)
        JctList = New List(Of Integer)(OtherGroup.JctList)
    End Sub

    ''' <summary>Takes the fluid that the (group fluid dialog's) pipe object holds.</summary>
    Public Sub CopyFluidDataFrom(ByVal FluidPipe As CPipe)
        With FluidPipe
            CopyFluid(.FluidName, .FluidType, .FluidPressure, .FluidPressureUnits, .FluidTemperature, .FluidTemperatureUnits)
        End With
    End Sub

    Private Sub CopyFluid(ByVal Name As String, ByVal TypeOfFluid As Integer, ByVal P As Single, ByVal PUnits As String, ByVal T As Single, ByVal TUnits As String)
        Fluidname = Name
        FluidType = TypeOfFluid
        Pressure = P
        PressureUnits = PUnits
        Temperature = T
        TemperatureUnits = TUnits
    End Sub

    ''' <summary>
    ''' The group's pipes along the flow path to its spray junctions (type 16), from each spray back
    ''' to the source as the NFPA sheet lists them, as indexes into PipeObj after a leading 0.
    ''' ErrorNumber: 0 done, 1 no spray in the group, 2 more than one path to a spray, 3 the sprays'
    ''' paths start at different junctions, 4 a spray with no connected pipe of the group.
    ''' </summary>
    Public Sub BuildNFPAFlowPipeList(ByVal NumGroupPipes As Integer, ByRef PipeArray() As Integer, ByRef ErrorNumber As Integer)
        Dim Result As New List(Of Integer) From {0}
        Dim StartJct As Integer = -1
        Dim NumSprays As Integer = 0
        ErrorNumber = 0
        For Each Jct As Integer In JctList
            If JctObj(Jct).JctType <> ArrowAPI.GlobalDeclarationsJunctionTypeEnum.SPRAY Then Continue For
            NumSprays += 1
            Dim Path As New List(Of Integer)
            Dim AtJct As Integer = Jct
            Do
                Dim Inflow As List(Of Integer) = PipeList.FindAll(Function(p) PipeObj(p).DownstreamJctIndex = AtJct)
                If Inflow.Count > 1 Then ErrorNumber = 2 : Exit Sub
                If Inflow.Count = 0 Then Exit Do
                If Path.Contains(Inflow(0)) Then ErrorNumber = 2 : Exit Sub
                Path.Add(Inflow(0))
                AtJct = PipeObj(Inflow(0)).UpstreamJctIndex
            Loop
            If Path.Count = 0 Then ErrorNumber = 4 : Exit Sub
            If StartJct >= 0 AndAlso StartJct <> AtJct Then ErrorNumber = 3 : Exit Sub
            StartJct = AtJct
            For Each p As Integer In Path
                If Not Result.Contains(p) Then Result.Add(p)
            Next
        Next
        If NumSprays = 0 Then ErrorNumber = 1 : Exit Sub
        PipeArray = Result.ToArray()
    End Sub

End Class
