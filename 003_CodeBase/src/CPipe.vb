''' <summary>
''' A pipe of the network: number, name, the junctions at its ends (indexes into JctObj), its size
''' and length, and the fluid it carries (its project fluid index, name and type, and the state and
''' properties given for it, each value with its own units string).
''' </summary>
Friend Class CPipe

    Public Number As Integer
    Public Name As String = ""
    Public Defined As Boolean
    Public ThisIsATempObj As Boolean
    Public UpstreamJctIndex As Integer
    Public DownstreamJctIndex As Integer
    Public Material As String = ""
    Public Size As String = ""
    Public ID As Single
    Public IDUnits As String = "None"
    Public Length As Single
    Public LengthUnits As String = "None"
    Public Roughness As Single
    Public RoughnessType As Integer
    Public Wavespeed As Single
    Public WavespeedUnits As String = "None"
    Public ReferencePressure As Single
    Public SupportsPartiallyFull As Boolean
    Private mvarDesignFactor As Single = 1
    Public DesignFactorLosses As Single = 1
    Public DesignFactorHeatTransfer As Single = 1
    Public PipeEquivLengthTableQuantities() As Single = New Single() {}
    Public PipeTotalEquivLengthFeet As Single

    Public FluidIndex As Integer
    Public FluidName As String = "None"
    Public FluidType As Integer
    Public FluidPressure As Single
    Public FluidPressureUnits As String = "None"
    Public FluidTemperature As Single
    Public FluidTemperatureUnits As String = "None"
    Public FluidDensity As Single
    Public FluidDensityUnits As String = "None"
    Public FluidViscosity As Single
    Public FluidViscosityUnits As String = "None"
    Public FluidVaporPressure As Single
    Public FluidVaporPressureUnits As String = "None"
    Public FluidBulkModulus As Single
    Public FluidBulkModulusUnits As String = "None"
    Public ViscosityData As New CViscosityModel
    ''' <summary>Density (lbm/ft3) and viscosity (lbm/ft-sec) of the pipe's fluid, set by the solver.</summary>
    Public rho As Single
    Public mu As Single

    ''' <summary>The design factor on the pipe's input (no solver here changes it).</summary>
    Public Property DesignFactor(Optional ByVal Change As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get
            Return mvarDesignFactor
        End Get
        Set(ByVal value As Single)
            mvarDesignFactor = value
        End Set
    End Property

    ''' <summary>The inner diameter in feet; with no solver here the solver's reduced diameter is the input.</summary>
    Public ReadOnly Property IDFeet(Optional ByVal Change As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get
            Return CSng(ID * Convert_To_Feet(IDUnits))
        End Get
    End Property

    Public ReadOnly Property LengthTotalFeet() As Single
        Get
            Return CSng(Length * Convert_To_Feet(LengthUnits))
        End Get
    End Property

    ''' <summary>"P12 (Name)", the name left out when empty; without the P when not WithPrefix.</summary>
    Public Function NumberAndName(Optional ByVal WithPrefix As Boolean = True, Optional ByVal Unused1 As Integer = 1, Optional ByVal Unused2 As Boolean = False) As String
        NumberAndName = If(WithPrefix, "P", "") & CStr(Number)
        If Name.Trim <> "" Then NumberAndName &= " (" & Name.Trim & ")"
    End Function

    ''' <summary>Takes the pipe fluid's solids from the project fluid the pipe uses.</summary>
    Public Sub SetSolidInformation()
        If SystemData.ProjectFluid Is Nothing OrElse FluidIndex < 1 OrElse FluidIndex > SystemData.NumberOfProjectFluids Then Exit Sub
        FluidName = SystemData.ProjectFluid(FluidIndex).FluidName
        FluidType = SystemData.ProjectFluid(FluidIndex).FluidType
    End Sub

End Class

''' <summary>Which diameter (or design factor) of a pipe is read: as input, or as the solver reduced it.</summary>
Friend Enum diaChangeEnum As Integer
    diaInput = 0
    diaSolverReduced = 1
End Enum
