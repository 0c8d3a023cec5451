Imports System.Runtime.Serialization

Namespace ArrowAPI
' The data-contract enums of the IAFTAPI operations that no code here calls, except the run-control
' reply AFTAPIActionErrorEnum (the thermal link reads -2 as a failed run). Each holds only the member
' its callers need, or one member where nothing reads a value; the wire names follow the others.
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPI.ActionErrorEnum", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIActionErrorEnum
    <EnumMember> NoError = 0
    <EnumMember> Failed = -2
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPI.ObjectType", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIObjectType
    <EnumMember> Pipe
    <EnumMember> Junction
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPI.AFTStandardFluids", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIAFTStandardFluids
    <EnumMember> Water
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamFluidProperties", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamFluidProperties
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamGlobalResults", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamGlobalResults
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamImpulseSectioning", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamImpulseSectioning
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionAirValveInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionAirValveInput
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionAreaChangeInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionAreaChangeInput
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionAssignedFlowInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionAssignedFlowInput
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionAssignedPressureInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionAssignedPressureInput
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionBranchInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionBranchInput
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionControlValveInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionControlValveInput
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionElbowInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionElbowInput
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionGeneralComponentInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionGeneralComponentInput
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionLiquidAccumulatorInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionLiquidAccumulatorInput
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionScreenInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionScreenInput
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionSurgeTankInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionSurgeTankInput
    <EnumMember> Name
End Enum
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 DataContract(Name:="AFTAPIParameters.APIParamJunctionThreeWayValveInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionThreeWayValveInput
    <EnumMember> Name
End Enum
End Namespace
