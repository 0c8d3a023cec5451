' Declares the solver-facing enumerations that select which pipe transient or slurry result to
' read, report whether the solver is running and whether output exists, and choose between two
' transient events. Each enum carries a DataContract with a fixed contract name and namespace, and
' marks every member with EnumMember. The data contract serializer therefore writes and reads
' members by name, while code inside the process works with their integer values. Renaming a
' member breaks the serialized form, and inserting or reordering members shifts the integers of
' all later members.
Option Explicit On
Option Strict On
Imports System.Runtime.Serialization

Namespace ArrowAPI
#Region "Interface Parameter Enums"
''' <summary>
''' This enum is used to set or get values from the solver 
''' </summary>
''' <remarks></remarks>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamPipeTransientOutput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamPipeTransientOutput
    ''' <summary>
    ''' Numbering starts at 0 with no explicit values, so each member's integer is its position:
    ''' PressureStagnation is 0, Name in the 27th position is 26, and VaporVolumePercent is 52.
    ''' </summary>
    <EnumMember> PressureStagnation
    <EnumMember> PressureStatic
    <EnumMember> EGL
    <EnumMember> HGL
    <EnumMember> MassFlow
    <EnumMember> MassFlowUp
    <EnumMember> MassFlowDown
    <EnumMember> VolFlow
    <EnumMember> VolFlowUp
    <EnumMember> VolFlowDown
    <EnumMember> Velocity
    <EnumMember> VelocityUp
    <EnumMember> VelocityDown
    <EnumMember> VaporVolume
    <EnumMember> Elevation
    <EnumMember> CumulativeLength
    <EnumMember> MassFlowIntegrated
    <EnumMember> MassFlowUpIntegrated
    <EnumMember> MassFlowDownIntegrated
    <EnumMember> VolFlowIntegrated
    <EnumMember> VolFlowUpIntegrated
    <EnumMember> VolFlowDownIntegrated
    <EnumMember> LiquidHeight
    <EnumMember> LiquidElevation
    <EnumMember> PercentLiquidFull
    <EnumMember> FileLiquidStation
    <EnumMember> Name
    <EnumMember> VmVsm
    <EnumMember> Im
    <EnumMember> FFactor
    <EnumMember> ReynoldsNum
    <EnumMember> ReynoldsNumUp
    <EnumMember> ReynoldsNumDown
    <EnumMember> Enthalpy
    <EnumMember> EnthalpyStagnation
    <EnumMember> Temperature
    <EnumMember> TemperatureStagnation
    <EnumMember> MachNumber
    <EnumMember> Density
    <EnumMember> DensityStagnation
    <EnumMember> SonicVelocity
    <EnumMember> Beta
    <EnumMember> Gamma
    <EnumMember> SpecificHeat
    <EnumMember> DynamicViscosity
    <EnumMember> TemperatureSaturation
    <EnumMember> TemperatureSuperheat
    <EnumMember> TemperatureInnerSurface
    <EnumMember> TemperatureOuterSurface
    <EnumMember> TemperatureSelectLocation
    <EnumMember> MassFluidStation
    <EnumMember> MassFluidPipeTotal
    ''' <summary>
    ''' New transient outputs belong after this member, which keeps every existing integer
    ''' unchanged; inserting earlier would shift all later values by one.
    ''' </summary>
    <EnumMember> VaporVolumePercent
End Enum
''' <summary>
''' This enum is used to set or get values from the solver 
''' </summary>
''' <remarks></remarks>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamPipeSlurryOutput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamPipeSlurryOutput
    ''' <summary>
    ''' Starting at 1 offsets every following member, so Cv is 2, Velocity is 23 and He is 88, and
    ''' the default value 0 of a variable of this enum names no member.
    ''' </summary>
    <EnumMember> Name = 1 ' Parameter Name does not have to match, just in same order
    <EnumMember> Cv
    <EnumMember> Cm
    <EnumMember> RhoMix
    <EnumMember> RhoSolid
    <EnumMember> RhoFluid
    <EnumMember> Iw
    <EnumMember> Im
    <EnumMember> Jm
    <EnumMember> ViscMix
    <EnumMember> ViscFluid
    <EnumMember> V50
    <EnumMember> Vt50
    <EnumMember> Vsm50
    <EnumMember> M
    <EnumMember> d50
    <EnumMember> d85
    <EnumMember> PipeDia
    <EnumMember> dHw
    <EnumMember> dHm
    <EnumMember> dPw
    <EnumMember> dPm
    <EnumMember> Velocity
    <EnumMember> Mdot
    <EnumMember> MdotSolids
    <EnumMember> MdotLiquid
    <EnumMember> Q
    <EnumMember> QSolids
    <EnumMember> QLiquid
    <EnumMember> Chw
    <EnumMember> Angle
    <EnumMember> Re
    <EnumMember> DeliveredSolids
    <EnumMember> Fm
    <EnumMember> Fw
    <EnumMember> ImIw_SmSw
    <EnumMember> ImIw
    <EnumMember> VsmRatio
    <EnumMember> SEC
    <EnumMember> VMin
    <EnumMember> ImMin
    <EnumMember> QMin
    <EnumMember> MdotMin
    <EnumMember> VStandard
    <EnumMember> JmStandard
    <EnumMember> QStandard
    <EnumMember> MdotStandard
    <EnumMember> Vs
    <EnumMember> VsRatio
    <EnumMember> BetaAngle
    <EnumMember> V1
    <EnumMember> V2
    <EnumMember> Xf
    <EnumMember> Xp
    <EnumMember> Xh
    <EnumMember> Xs
    <EnumMember> i1
    <EnumMember> i2
    <EnumMember> i3
    <EnumMember> i4
    <EnumMember> j1
    <EnumMember> j2
    <EnumMember> j3
    <EnumMember> j4
    <EnumMember> dPm1
    <EnumMember> dPm2
    <EnumMember> dPm3
    <EnumMember> dPm4
    <EnumMember> V50h
    <EnumMember> V50s
    <EnumMember> Vsmh
    <EnumMember> Vsms
    <EnumMember> d50p
    <EnumMember> d50h
    <EnumMember> d50s
    <EnumMember> ds
    <EnumMember> CCA
    <EnumMember> CCA95
    <EnumMember> HomogeneousCv
    <EnumMember> HeterogeneousCv
    <EnumMember> HomogeneousDensity
    <EnumMember> HomogeneousViscosity
    <EnumMember> Homogeneousfriction
    <EnumMember> Homogeneousi
    <EnumMember> Heterogeneousi
    <EnumMember> d95
    <EnumMember> tau
    ''' <summary>
    ''' He is the last member at 88; appending new slurry outputs after it keeps all existing values
    ''' stable.
    ''' </summary>
    <EnumMember> He
End Enum
''' <summary>
''' This enum is used to set or get values from the solver 
''' </summary>
''' <remarks></remarks>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPI.SolverStatus", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPISolverStatus
    ''' <summary>
    ''' Declared first without a value, this is 0 and so is the state an uninitialized status
    ''' variable holds; Running is 1 and NotRunningOutputExists is 2, so telling the not-running
    ''' cases apart needs a comparison against the specific member rather than a test for nonzero.
    ''' </summary>
    <EnumMember> NotRunningNoOutput
    <EnumMember> Running
    <EnumMember> NotRunningOutputExists
End Enum
''' <summary>
''' This enum is used to set or get values from the solver 
''' </summary>
''' <remarks></remarks>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPI.TransientEventNum", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPITransientEventNum
    ''' <summary>
    ''' FirstEvent is 0 and SecondEvent is 1, so the integer is one less than the event's ordinal
    ''' position.
    ''' </summary>
    <EnumMember> FirstEvent
    <EnumMember> SecondEvent
End Enum

#End Region
End Namespace
