' Defines the junction type codes shared across modules as a data-contract enum, with explicit
' values 1 through 29 so that each code stays fixed regardless of declaration order.
Option Strict On
Imports System.Runtime.Serialization

Namespace ArrowAPI
' Global Variable Constants needed by all modules
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="GlobalDeclarations.JunctionTypeEnum", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum GlobalDeclarationsJunctionTypeEnum
    ''' <summary>
    ''' No member has the value 0, so a default-initialized junction type holds no named type.
    ''' </summary>
    <EnumMember> BRANCH = 1
    <EnumMember> TANK = 2
    <EnumMember> FLOW_KNOWN = 3
    <EnumMember> PRESSURE_KNOWN = 4
    <EnumMember> AREA_CHANGE = 5
    <EnumMember> ELBOW = 6
    <EnumMember> TEE_AND_WYE = 7
    <EnumMember> VALVE = 8
    <EnumMember> CONTROL_VALVE = 9
    <EnumMember> CHECK_VALVE = 10
    <EnumMember> DEAD_END = 11
    <EnumMember> ORIFICE = 12
    <EnumMember> VENTURI = 13
    <EnumMember> SCREEN_LOSS = 14
    <EnumMember> HEAT_EXCH = 15
    <EnumMember> SPRAY = 16
    <EnumMember> PUMP = 17
    <EnumMember> JET_PUMP = 18
    <EnumMember> VOLUME_BALANCE = 19
    <EnumMember> GENCOMP = 20
    <EnumMember> RELIEF_VALVE = 21
    <EnumMember> GAS_ACCUMULATOR = 22
    <EnumMember> LIQUID_ACCUMULATOR = 23
    <EnumMember> SURGE_TANK = 24
    <EnumMember> AIR_VALVE = 25
    <EnumMember> SEPARATOR_JCT = 26
    <EnumMember> THREE_WAY_VALVE = 27
    <EnumMember> WEIR = 28
    ''' <summary>
    ''' TURBINE holds the highest code, 29, which MaxJctType reuses as the upper bound of the range
    ''' instead of adding a new value.
    ''' </summary>
    <EnumMember> TURBINE = 29
    ' must be the same as last _JCT
    <EnumMember> MaxJctType = TURBINE
End Enum

End Namespace
