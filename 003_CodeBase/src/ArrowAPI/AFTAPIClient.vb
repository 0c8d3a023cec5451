' Exposes a remote modeling service as ordinary methods by forwarding each call through a WCF
' channel typed to the IAFTAPI contract. ClientBase owns one channel per client instance, and
' every method here reads MyBase.Channel and passes its arguments on unchanged. Tags, enum
' members, unit text and value strings are therefore checked only by the service, which also
' produces every reply. Most operations come as a blocking method plus an Async twin that hands
' back the channel's Task unawaited. The class keeps no state beyond that channel, so any order of
' calls the service expects is left to the caller.
Option Strict On
Option Explicit On

Namespace ArrowAPI
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these one-line forwarders, so stepping into
    ''' a call from caller code does not stop inside them. GeneratedCode tags the class for
    ''' code-analysis tools. The class both inherits ClientBase(Of IAFTAPI) and implements IAFTAPI,
    ''' so an instance can be passed wherever the contract interface is expected, and code typed to
    ''' IAFTAPI can accept another implementation in its place.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class AFTAPIClient
        Inherits System.ServiceModel.ClientBase(Of IAFTAPI)
        Implements IAFTAPI
        
        ''' <summary>
        ''' Takes its binding and address from the client endpoint configured for IAFTAPI in the
        ''' application configuration. WCF throws during construction if no endpoint, or more than
        ''' one, matches the contract, so this overload needs exactly one such entry.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a client endpoint from configuration by its name and takes both binding and
        ''' address from that entry. The name must match an entry for this contract, or construction
        ''' fails before any call is made.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding and behaviors of the named configuration entry but replaces its
        ''' address with remoteAddress given as a URI string. A string that is not a valid absolute
        ''' URI makes construction throw.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but the address arrives as an EndpointAddress, which can
        ''' also carry an endpoint identity and address headers that a plain URI string cannot.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely in code: no configuration entry is read, so timeouts, message
        ''' size limits and security come only from the Binding object passed in.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Reads one valve input of the junction tagged JunctionTag. ValveParameter selects the
        ''' field and Units is sent as given; the reply is a string, so callers parse any number out
        ''' of it themselves.
        ''' </summary>
        Public Function AFTAPIGetValveInputValue(ByVal JunctionTag As Integer, ByVal ValveParameter As AFTAPIParametersAPIParamJunctionValveInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetValveInputValue
            ' Reading Channel opens the client on first use if Open was not called. After the
            ' channel faults, this and every later call on the same instance throws, so the
            ' instance must be aborted and replaced.
            Return MyBase.Channel.AFTAPIGetValveInputValue(JunctionTag, ValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' The channel's Task is handed back unawaited, so the caller decides where to await it and
        ''' where any exception from the call is observed.
        ''' </summary>
        Public Function AFTAPIGetValveInputValueAsync(ByVal JunctionTag As Integer, ByVal ValveParameter As AFTAPIParametersAPIParamJunctionValveInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetValveInputValueAsync
            Return MyBase.Channel.AFTAPIGetValveInputValueAsync(JunctionTag, ValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Same shape as the valve read, keyed by the venturi parameter enum. A tag that names some
        ''' other junction kind is not caught here; the service decides what to return for it.
        ''' </summary>
        Public Function AFTAPIGetVenturiInputValue(ByVal JunctionTag As Integer, ByVal VenturiParameter As AFTAPIParametersAPIParamJunctionVenturiInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetVenturiInputValue
            Return MyBase.Channel.AFTAPIGetVenturiInputValue(JunctionTag, VenturiParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the venturi read; the arguments reach the channel in the same order as the
        ''' blocking call.
        ''' </summary>
        Public Function AFTAPIGetVenturiInputValueAsync(ByVal JunctionTag As Integer, ByVal VenturiParameter As AFTAPIParametersAPIParamJunctionVenturiInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetVenturiInputValueAsync
            Return MyBase.Channel.AFTAPIGetVenturiInputValueAsync(JunctionTag, VenturiParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a weir input by junction tag, weir parameter and unit text. Its setter,
        ''' AFTAPISetWeirValue, takes the same enum type, so one enum member serves both directions.
        ''' </summary>
        Public Function AFTAPIGetWeirInputValue(ByVal JunctionTag As Integer, ByVal WeirParameter As AFTAPIParametersAPIParamJunctionWeirInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetWeirInputValue
            Return MyBase.Channel.AFTAPIGetWeirInputValue(JunctionTag, WeirParameter, Units)
        End Function
        
        ''' <summary>
        ''' Returns the Task directly; nothing here adds a timeout beyond what the binding already
        ''' sets.
        ''' </summary>
        Public Function AFTAPIGetWeirInputValueAsync(ByVal JunctionTag As Integer, ByVal WeirParameter As AFTAPIParametersAPIParamJunctionWeirInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetWeirInputValueAsync
            Return MyBase.Channel.AFTAPIGetWeirInputValueAsync(JunctionTag, WeirParameter, Units)
        End Function
        
        ''' <summary>
        ''' Unlike the junction reads, no object tag is sent: only the fluid-properties parameter
        ''' and the unit text select the value.
        ''' </summary>
        Public Function AFTAPIGetFluidPropertiesValue(ByVal AnalysisParameter As AFTAPIParametersAPIParamFluidProperties, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetFluidPropertiesValue
            Return MyBase.Channel.AFTAPIGetFluidPropertiesValue(AnalysisParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the fluid-properties read, forwarding the same two arguments.
        ''' </summary>
        Public Function AFTAPIGetFluidPropertiesValueAsync(ByVal AnalysisParameter As AFTAPIParametersAPIParamFluidProperties, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetFluidPropertiesValueAsync
            Return MyBase.Channel.AFTAPIGetFluidPropertiesValueAsync(AnalysisParameter, Units)
        End Function
        
        ''' <summary>
        ''' Selects an impulse-sectioning value by enum alone, with no tag, and is paired with
        ''' AFTAPISetImpulseSectioningValue, which accepts the same enum type.
        ''' </summary>
        Public Function AFTAPIGetImpulseSectioningValue(ByVal AnalysisParameter As AFTAPIParametersAPIParamImpulseSectioning, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetImpulseSectioningValue
            Return MyBase.Channel.AFTAPIGetImpulseSectioningValue(AnalysisParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin; awaiting the Task yields the same string the blocking call returns.
        ''' </summary>
        Public Function AFTAPIGetImpulseSectioningValueAsync(ByVal AnalysisParameter As AFTAPIParametersAPIParamImpulseSectioning, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetImpulseSectioningValueAsync
            Return MyBase.Channel.AFTAPIGetImpulseSectioningValueAsync(AnalysisParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a global result chosen by the global-results enum and unit text. The client does
        ''' not check whether a run has finished, so the reply to an early call is whatever the
        ''' service sends.
        ''' </summary>
        Public Function AFTAPIGetGlobalResultsValue(ByVal AnalysisParameter As AFTAPIParametersAPIParamGlobalResults, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetGlobalResultsValue
            Return MyBase.Channel.AFTAPIGetGlobalResultsValue(AnalysisParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the global-results read; repeated calls are separate round trips with no
        ''' caching.
        ''' </summary>
        Public Function AFTAPIGetGlobalResultsValueAsync(ByVal AnalysisParameter As AFTAPIParametersAPIParamGlobalResults, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetGlobalResultsValueAsync
            Return MyBase.Channel.AFTAPIGetGlobalResultsValueAsync(AnalysisParameter, Units)
        End Function
        
        ''' <summary>
        ''' ObjectType and ObjectTag together pick the object whose notes are read. No Units
        ''' argument exists for this call, unlike the value reads.
        ''' </summary>
        Public Function AFTAPIPipeOrJunctionNotes(ByVal ObjectType As AFTAPIObjectType, ByVal ObjectTag As Integer) As String Implements IAFTAPI.AFTAPIPipeOrJunctionNotes
            Return MyBase.Channel.AFTAPIPipeOrJunctionNotes(ObjectType, ObjectTag)
        End Function
        
        ''' <summary>
        ''' Async twin of the notes read, passing the same type and tag.
        ''' </summary>
        Public Function AFTAPIPipeOrJunctionNotesAsync(ByVal ObjectType As AFTAPIObjectType, ByVal ObjectTag As Integer) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIPipeOrJunctionNotesAsync
            Return MyBase.Channel.AFTAPIPipeOrJunctionNotesAsync(ObjectType, ObjectTag)
        End Function
        
        ''' <summary>
        ''' The new value travels as UserValueString together with Units, so callers format numbers
        ''' themselves; a culture-specific form such as a comma decimal separator passes through
        ''' untouched and is interpreted by the service. The returned string is the service's reply
        ''' to the write.
        ''' </summary>
        Public Function AFTAPISetPipeValue(ByVal PipeTag As Integer, ByVal PipeParameter As AFTAPIParametersAPIParamPipeInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetPipeValue
            Return MyBase.Channel.AFTAPISetPipeValue(PipeTag, PipeParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the pipe write; if several writes are started without awaiting, nothing
        ''' here fixes the order in which the service handles them.
        ''' </summary>
        Public Function AFTAPISetPipeValueAsync(ByVal PipeTag As Integer, ByVal PipeParameter As AFTAPIParametersAPIParamPipeInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetPipeValueAsync
            Return MyBase.Channel.AFTAPISetPipeValueAsync(PipeTag, PipeParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes through the common junction parameter enum rather than a kind-specific one, and
        ''' pairs with AFTAPIGetJunctionCommonInputValue, which takes the same enum type.
        ''' </summary>
        Public Function AFTAPISetJunctionCommonValue(ByVal JunctionTag As Integer, ByVal JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetJunctionCommonValue
            Return MyBase.Channel.AFTAPISetJunctionCommonValue(JunctionTag, JunctionCommonParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the common junction write; all four arguments reach the channel unchanged.
        ''' </summary>
        Public Function AFTAPISetJunctionCommonValueAsync(ByVal JunctionTag As Integer, ByVal JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetJunctionCommonValueAsync
            Return MyBase.Channel.AFTAPISetJunctionCommonValueAsync(JunctionTag, JunctionCommonParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Pairs with AFTAPIGetAirValveInputValue: both take
        ''' AFTAPIParametersAPIParamJunctionAirValveInput, so the same enum member can be used when
        ''' a value is written and then read.
        ''' </summary>
        Public Function AFTAPISetAirValveValue(ByVal JunctionTag As Integer, ByVal AirValveParameter As AFTAPIParametersAPIParamJunctionAirValveInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetAirValveValue
            Return MyBase.Channel.AFTAPISetAirValveValue(JunctionTag, AirValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the air valve write, returning the channel's Task as is.
        ''' </summary>
        Public Function AFTAPISetAirValveValueAsync(ByVal JunctionTag As Integer, ByVal AirValveParameter As AFTAPIParametersAPIParamJunctionAirValveInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetAirValveValueAsync
            Return MyBase.Channel.AFTAPISetAirValveValueAsync(JunctionTag, AirValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes an area-change field; the tag, enum member, value text and unit text all go out
        ''' exactly as passed, and any rejection comes back only through the reply or a fault.
        ''' </summary>
        Public Function AFTAPISetAreaChangeValue(ByVal JunctionTag As Integer, ByVal AreaChangeParameter As AFTAPIParametersAPIParamJunctionAreaChangeInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetAreaChangeValue
            Return MyBase.Channel.AFTAPISetAreaChangeValue(JunctionTag, AreaChangeParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the area-change write.
        ''' </summary>
        Public Function AFTAPISetAreaChangeValueAsync(ByVal JunctionTag As Integer, ByVal AreaChangeParameter As AFTAPIParametersAPIParamJunctionAreaChangeInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetAreaChangeValueAsync
            Return MyBase.Channel.AFTAPISetAreaChangeValueAsync(JunctionTag, AreaChangeParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes an assigned-flow field; its counterpart read is AFTAPIGetAssignedFlowInputValue
        ''' with the same enum type.
        ''' </summary>
        Public Function AFTAPISetAssignedFlowValue(ByVal JunctionTag As Integer, ByVal AssignedFlowParameter As AFTAPIParametersAPIParamJunctionAssignedFlowInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetAssignedFlowValue
            Return MyBase.Channel.AFTAPISetAssignedFlowValue(JunctionTag, AssignedFlowParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form; the Task completes with the same reply string the blocking call would
        ''' return.
        ''' </summary>
        Public Function AFTAPISetAssignedFlowValueAsync(ByVal JunctionTag As Integer, ByVal AssignedFlowParameter As AFTAPIParametersAPIParamJunctionAssignedFlowInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetAssignedFlowValueAsync
            Return MyBase.Channel.AFTAPISetAssignedFlowValueAsync(JunctionTag, AssignedFlowParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes an assigned-pressure field by tag, enum member, value text and units, with no
        ''' local validation of any of them.
        ''' </summary>
        Public Function AFTAPISetAssignedPressureValue(ByVal JunctionTag As Integer, ByVal AssignedPressureParameter As AFTAPIParametersAPIParamJunctionAssignedPressureInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetAssignedPressureValue
            Return MyBase.Channel.AFTAPISetAssignedPressureValue(JunctionTag, AssignedPressureParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the assigned-pressure write.
        ''' </summary>
        Public Function AFTAPISetAssignedPressureValueAsync(ByVal JunctionTag As Integer, ByVal AssignedPressureParameter As AFTAPIParametersAPIParamJunctionAssignedPressureInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetAssignedPressureValueAsync
            Return MyBase.Channel.AFTAPISetAssignedPressureValueAsync(JunctionTag, AssignedPressureParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a branch junction field; reading it back uses AFTAPIGetBranchInputValue, which
        ''' shares the enum type.
        ''' </summary>
        Public Function AFTAPISetBranchValue(ByVal JunctionTag As Integer, ByVal BranchParameter As AFTAPIParametersAPIParamJunctionBranchInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetBranchValue
            Return MyBase.Channel.AFTAPISetBranchValue(JunctionTag, BranchParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the branch write.
        ''' </summary>
        Public Function AFTAPISetBranchValueAsync(ByVal JunctionTag As Integer, ByVal BranchParameter As AFTAPIParametersAPIParamJunctionBranchInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetBranchValueAsync
            Return MyBase.Channel.AFTAPISetBranchValueAsync(JunctionTag, BranchParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a check valve field; as with the other setters, an empty or non-numeric
        ''' UserValueString is not rejected here.
        ''' </summary>
        Public Function AFTAPISetCheckValveValue(ByVal JunctionTag As Integer, ByVal CheckValveParameter As AFTAPIParametersAPIParamJunctionCheckValveInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetCheckValveValue
            Return MyBase.Channel.AFTAPISetCheckValveValue(JunctionTag, CheckValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the check valve write.
        ''' </summary>
        Public Function AFTAPISetCheckValveValueAsync(ByVal JunctionTag As Integer, ByVal CheckValveParameter As AFTAPIParametersAPIParamJunctionCheckValveInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetCheckValveValueAsync
            Return MyBase.Channel.AFTAPISetCheckValveValueAsync(JunctionTag, CheckValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a control valve field through AFTAPIParametersAPIParamJunctionControlValveInput,
        ''' the enum also taken by AFTAPIGetControlValveInputValue.
        ''' </summary>
        Public Function AFTAPISetControlValveValue(ByVal JunctionTag As Integer, ByVal ControlValveParameter As AFTAPIParametersAPIParamJunctionControlValveInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetControlValveValue
            Return MyBase.Channel.AFTAPISetControlValveValue(JunctionTag, ControlValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the control valve write.
        ''' </summary>
        Public Function AFTAPISetControlValveValueAsync(ByVal JunctionTag As Integer, ByVal ControlValveParameter As AFTAPIParametersAPIParamJunctionControlValveInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetControlValveValueAsync
            Return MyBase.Channel.AFTAPISetControlValveValueAsync(JunctionTag, ControlValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes an elbow field by junction tag; the enum member chooses the field and Units
        ''' qualifies the value text.
        ''' </summary>
        Public Function AFTAPISetElbowValue(ByVal JunctionTag As Integer, ByVal ElbowParameter As AFTAPIParametersAPIParamJunctionElbowInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetElbowValue
            Return MyBase.Channel.AFTAPISetElbowValue(JunctionTag, ElbowParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the elbow write.
        ''' </summary>
        Public Function AFTAPISetElbowValueAsync(ByVal JunctionTag As Integer, ByVal ElbowParameter As AFTAPIParametersAPIParamJunctionElbowInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetElbowValueAsync
            Return MyBase.Channel.AFTAPISetElbowValueAsync(JunctionTag, ElbowParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a gas accumulator field; the read counterpart is
        ''' AFTAPIGetGasAccumulatorInputValue.
        ''' </summary>
        Public Function AFTAPISetGasAccumulatorValue(ByVal JunctionTag As Integer, ByVal GasAccumulatorParameter As AFTAPIParametersAPIParamJunctionGasAccumulatorInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetGasAccumulatorValue
            Return MyBase.Channel.AFTAPISetGasAccumulatorValue(JunctionTag, GasAccumulatorParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the gas accumulator write.
        ''' </summary>
        Public Function AFTAPISetGasAccumulatorValueAsync(ByVal JunctionTag As Integer, ByVal GasAccumulatorParameter As AFTAPIParametersAPIParamJunctionGasAccumulatorInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetGasAccumulatorValueAsync
            Return MyBase.Channel.AFTAPISetGasAccumulatorValueAsync(JunctionTag, GasAccumulatorParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a general component field, using its own enum type rather than the common
        ''' junction enum.
        ''' </summary>
        Public Function AFTAPISetGeneralComponentValue(ByVal JunctionTag As Integer, ByVal GeneralComponentParameter As AFTAPIParametersAPIParamJunctionGeneralComponentInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetGeneralComponentValue
            Return MyBase.Channel.AFTAPISetGeneralComponentValue(JunctionTag, GeneralComponentParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the general component write.
        ''' </summary>
        Public Function AFTAPISetGeneralComponentValueAsync(ByVal JunctionTag As Integer, ByVal GeneralComponentParameter As AFTAPIParametersAPIParamJunctionGeneralComponentInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetGeneralComponentValueAsync
            Return MyBase.Channel.AFTAPISetGeneralComponentValueAsync(JunctionTag, GeneralComponentParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a heat exchanger input field. Heat exchanger outputs use a different enum type
        ''' and are read through AFTAPIGetHeatExchangerOutputValue, so input and output members
        ''' cannot be mixed up at compile time.
        ''' </summary>
        Public Function AFTAPISetHeatExchangerValue(ByVal JunctionTag As Integer, ByVal HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetHeatExchangerValue
            Return MyBase.Channel.AFTAPISetHeatExchangerValue(JunctionTag, HeatExchangerParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the heat exchanger write.
        ''' </summary>
        Public Function AFTAPISetHeatExchangerValueAsync(ByVal JunctionTag As Integer, ByVal HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetHeatExchangerValueAsync
            Return MyBase.Channel.AFTAPISetHeatExchangerValueAsync(JunctionTag, HeatExchangerParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a liquid accumulator field, paired with AFTAPIGetLiquidAccumulatorInputValue
        ''' through the shared enum type.
        ''' </summary>
        Public Function AFTAPISetLiquidAccumulatorValue(ByVal JunctionTag As Integer, ByVal LiquidAccumulatorParameter As AFTAPIParametersAPIParamJunctionLiquidAccumulatorInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetLiquidAccumulatorValue
            Return MyBase.Channel.AFTAPISetLiquidAccumulatorValue(JunctionTag, LiquidAccumulatorParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the liquid accumulator write.
        ''' </summary>
        Public Function AFTAPISetLiquidAccumulatorValueAsync(ByVal JunctionTag As Integer, ByVal LiquidAccumulatorParameter As AFTAPIParametersAPIParamJunctionLiquidAccumulatorInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetLiquidAccumulatorValueAsync
            Return MyBase.Channel.AFTAPISetLiquidAccumulatorValueAsync(JunctionTag, LiquidAccumulatorParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes an orifice field by tag, enum member, value text and unit text, forwarded
        ''' unchanged.
        ''' </summary>
        Public Function AFTAPISetOrificeValue(ByVal JunctionTag As Integer, ByVal OrificeParameter As AFTAPIParametersAPIParamJunctionOrificeInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetOrificeValue
            Return MyBase.Channel.AFTAPISetOrificeValue(JunctionTag, OrificeParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the orifice write.
        ''' </summary>
        Public Function AFTAPISetOrificeValueAsync(ByVal JunctionTag As Integer, ByVal OrificeParameter As AFTAPIParametersAPIParamJunctionOrificeInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetOrificeValueAsync
            Return MyBase.Channel.AFTAPISetOrificeValueAsync(JunctionTag, OrificeParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a pump input field. Pump results use the separate output enum read through
        ''' AFTAPIGetPumpOutputValue, so an output member cannot be passed here.
        ''' </summary>
        Public Function AFTAPISetPumpValue(ByVal JunctionTag As Integer, ByVal PumpParameter As AFTAPIParametersAPIParamJunctionPumpInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetPumpValue
            Return MyBase.Channel.AFTAPISetPumpValue(JunctionTag, PumpParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the pump write.
        ''' </summary>
        Public Function AFTAPISetPumpValueAsync(ByVal JunctionTag As Integer, ByVal PumpParameter As AFTAPIParametersAPIParamJunctionPumpInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetPumpValueAsync
            Return MyBase.Channel.AFTAPISetPumpValueAsync(JunctionTag, PumpParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a relief valve field; its read counterpart is AFTAPIGetReliefValveInputValue.
        ''' </summary>
        Public Function AFTAPISetReliefValveValue(ByVal JunctionTag As Integer, ByVal ReliefValveParameter As AFTAPIParametersAPIParamJunctionReliefValveInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetReliefValveValue
            Return MyBase.Channel.AFTAPISetReliefValveValue(JunctionTag, ReliefValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the relief valve write.
        ''' </summary>
        Public Function AFTAPISetReliefValveValueAsync(ByVal JunctionTag As Integer, ByVal ReliefValveParameter As AFTAPIParametersAPIParamJunctionReliefValveInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetReliefValveValueAsync
            Return MyBase.Channel.AFTAPISetReliefValveValueAsync(JunctionTag, ReliefValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a screen field through the screen input enum, shared with
        ''' AFTAPIGetScreenInputValue.
        ''' </summary>
        Public Function AFTAPISetScreenValue(ByVal JunctionTag As Integer, ByVal ScreenParameter As AFTAPIParametersAPIParamJunctionScreenInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetScreenValue
            Return MyBase.Channel.AFTAPISetScreenValue(JunctionTag, ScreenParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the screen write.
        ''' </summary>
        Public Function AFTAPISetScreenValueAsync(ByVal JunctionTag As Integer, ByVal ScreenParameter As AFTAPIParametersAPIParamJunctionScreenInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetScreenValueAsync
            Return MyBase.Channel.AFTAPISetScreenValueAsync(JunctionTag, ScreenParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a spray field; the tag is sent as given, so a tag of another junction kind
        ''' reaches the service.
        ''' </summary>
        Public Function AFTAPISetSprayValue(ByVal JunctionTag As Integer, ByVal SprayParameter As AFTAPIParametersAPIParamJunctionSprayInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetSprayValue
            Return MyBase.Channel.AFTAPISetSprayValue(JunctionTag, SprayParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the spray write.
        ''' </summary>
        Public Function AFTAPISetSprayValueAsync(ByVal JunctionTag As Integer, ByVal SprayParameter As AFTAPIParametersAPIParamJunctionSprayInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetSprayValueAsync
            Return MyBase.Channel.AFTAPISetSprayValueAsync(JunctionTag, SprayParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a surge tank field, paired with AFTAPIGetSurgeTankInputValue.
        ''' </summary>
        Public Function AFTAPISetSurgeTankValue(ByVal JunctionTag As Integer, ByVal SurgeTankParameter As AFTAPIParametersAPIParamJunctionSurgeTankInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetSurgeTankValue
            Return MyBase.Channel.AFTAPISetSurgeTankValue(JunctionTag, SurgeTankParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the surge tank write.
        ''' </summary>
        Public Function AFTAPISetSurgeTankValueAsync(ByVal JunctionTag As Integer, ByVal SurgeTankParameter As AFTAPIParametersAPIParamJunctionSurgeTankInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetSurgeTankValueAsync
            Return MyBase.Channel.AFTAPISetSurgeTankValueAsync(JunctionTag, SurgeTankParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a tank input field. Tank results use the separate tank output enum, read through
        ''' AFTAPIGetTankOutputValue.
        ''' </summary>
        Public Function AFTAPISetTankValue(ByVal JunctionTag As Integer, ByVal TankParameter As AFTAPIParametersAPIParamJunctionTankInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetTankValue
            Return MyBase.Channel.AFTAPISetTankValue(JunctionTag, TankParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the tank write.
        ''' </summary>
        Public Function AFTAPISetTankValueAsync(ByVal JunctionTag As Integer, ByVal TankParameter As AFTAPIParametersAPIParamJunctionTankInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetTankValueAsync
            Return MyBase.Channel.AFTAPISetTankValueAsync(JunctionTag, TankParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a three-way valve field, paired with AFTAPIGetThreeWayValveInputValue through the
        ''' shared enum type.
        ''' </summary>
        Public Function AFTAPISetThreeWayValveValue(ByVal JunctionTag As Integer, ByVal ThreeWayValveParameter As AFTAPIParametersAPIParamJunctionThreeWayValveInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetThreeWayValveValue
            Return MyBase.Channel.AFTAPISetThreeWayValveValue(JunctionTag, ThreeWayValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the three-way valve write.
        ''' </summary>
        Public Function AFTAPISetThreeWayValveValueAsync(ByVal JunctionTag As Integer, ByVal ThreeWayValveParameter As AFTAPIParametersAPIParamJunctionThreeWayValveInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetThreeWayValveValueAsync
            Return MyBase.Channel.AFTAPISetThreeWayValveValueAsync(JunctionTag, ThreeWayValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a valve input field; AFTAPIGetValveInputValue near the top of the class reads the
        ''' same enum type, and valve results use the separate output enum.
        ''' </summary>
        Public Function AFTAPISetValveValue(ByVal JunctionTag As Integer, ByVal ValveParameter As AFTAPIParametersAPIParamJunctionValveInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetValveValue
            Return MyBase.Channel.AFTAPISetValveValue(JunctionTag, ValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the valve write.
        ''' </summary>
        Public Function AFTAPISetValveValueAsync(ByVal JunctionTag As Integer, ByVal ValveParameter As AFTAPIParametersAPIParamJunctionValveInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetValveValueAsync
            Return MyBase.Channel.AFTAPISetValveValueAsync(JunctionTag, ValveParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a venturi field; its read counterpart is AFTAPIGetVenturiInputValue.
        ''' </summary>
        Public Function AFTAPISetVenturiValue(ByVal JunctionTag As Integer, ByVal VenturiParameter As AFTAPIParametersAPIParamJunctionVenturiInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetVenturiValue
            Return MyBase.Channel.AFTAPISetVenturiValue(JunctionTag, VenturiParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the venturi write.
        ''' </summary>
        Public Function AFTAPISetVenturiValueAsync(ByVal JunctionTag As Integer, ByVal VenturiParameter As AFTAPIParametersAPIParamJunctionVenturiInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetVenturiValueAsync
            Return MyBase.Channel.AFTAPISetVenturiValueAsync(JunctionTag, VenturiParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes a weir field, the write side of AFTAPIGetWeirInputValue.
        ''' </summary>
        Public Function AFTAPISetWeirValue(ByVal JunctionTag As Integer, ByVal WeirParameter As AFTAPIParametersAPIParamJunctionWeirInput, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetWeirValue
            Return MyBase.Channel.AFTAPISetWeirValue(JunctionTag, WeirParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the weir write.
        ''' </summary>
        Public Function AFTAPISetWeirValueAsync(ByVal JunctionTag As Integer, ByVal WeirParameter As AFTAPIParametersAPIParamJunctionWeirInput, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetWeirValueAsync
            Return MyBase.Channel.AFTAPISetWeirValueAsync(JunctionTag, WeirParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Addresses one cell of a junction's transient table by EventToSet, Row and Col and writes
        ''' UserValueString there; no Units is sent. The indexes are not checked here, so Row 3 and
        ''' Col 1 reach the service as exactly 3 and 1, and whether numbering starts at 0 or 1 is
        ''' decided there.
        ''' </summary>
        Public Function AFTAPISetTransientDataPoint(ByVal JunctionTag As Integer, ByVal EventToSet As AFTAPITransientEventNum, ByVal Row As Integer, ByVal Col As Integer, ByVal UserValueString As String) As String Implements IAFTAPI.AFTAPISetTransientDataPoint
            Return MyBase.Channel.AFTAPISetTransientDataPoint(JunctionTag, EventToSet, Row, Col, UserValueString)
        End Function
        
        ''' <summary>
        ''' Async twin of the transient cell write, with the same five arguments in the same order.
        ''' </summary>
        Public Function AFTAPISetTransientDataPointAsync(ByVal JunctionTag As Integer, ByVal EventToSet As AFTAPITransientEventNum, ByVal Row As Integer, ByVal Col As Integer, ByVal UserValueString As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetTransientDataPointAsync
            Return MyBase.Channel.AFTAPISetTransientDataPointAsync(JunctionTag, EventToSet, Row, Col, UserValueString)
        End Function
        
        ''' <summary>
        ''' Writes a fluid property selected only by enum, the write side of
        ''' AFTAPIGetFluidPropertiesValue; no object tag is involved.
        ''' </summary>
        Public Function AFTAPISetFluidPropertiesValue(ByVal AnalysisParameter As AFTAPIParametersAPIParamFluidProperties, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetFluidPropertiesValue
            Return MyBase.Channel.AFTAPISetFluidPropertiesValue(AnalysisParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the fluid property write.
        ''' </summary>
        Public Function AFTAPISetFluidPropertiesValueAsync(ByVal AnalysisParameter As AFTAPIParametersAPIParamFluidProperties, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetFluidPropertiesValueAsync
            Return MyBase.Channel.AFTAPISetFluidPropertiesValueAsync(AnalysisParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Writes an impulse-sectioning value by enum, value text and units, paired with
        ''' AFTAPIGetImpulseSectioningValue.
        ''' </summary>
        Public Function AFTAPISetImpulseSectioningValue(ByVal AnalysisParameter As AFTAPIParametersAPIParamImpulseSectioning, ByVal UserValueString As String, ByVal Units As String) As String Implements IAFTAPI.AFTAPISetImpulseSectioningValue
            Return MyBase.Channel.AFTAPISetImpulseSectioningValue(AnalysisParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the impulse-sectioning write.
        ''' </summary>
        Public Function AFTAPISetImpulseSectioningValueAsync(ByVal AnalysisParameter As AFTAPIParametersAPIParamImpulseSectioning, ByVal UserValueString As String, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetImpulseSectioningValueAsync
            Return MyBase.Channel.AFTAPISetImpulseSectioningValueAsync(AnalysisParameter, UserValueString, Units)
        End Function
        
        ''' <summary>
        ''' Replaces the notes of the object chosen by ObjectType and ObjectTag with
        ''' UserValueString; the text is sent as given, with no length or content check here.
        ''' </summary>
        Public Function AFTAPISetPipeOrJunctionNotes(ByVal ObjectType As AFTAPIObjectType, ByVal ObjectTag As Integer, ByVal UserValueString As String) As String Implements IAFTAPI.AFTAPISetPipeOrJunctionNotes
            Return MyBase.Channel.AFTAPISetPipeOrJunctionNotes(ObjectType, ObjectTag, UserValueString)
        End Function
        
        ''' <summary>
        ''' Async form of the notes write.
        ''' </summary>
        Public Function AFTAPISetPipeOrJunctionNotesAsync(ByVal ObjectType As AFTAPIObjectType, ByVal ObjectTag As Integer, ByVal UserValueString As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetPipeOrJunctionNotesAsync
            Return MyBase.Channel.AFTAPISetPipeOrJunctionNotesAsync(ObjectType, ObjectTag, UserValueString)
        End Function
        
        ''' <summary>
        ''' Removes the object chosen by type and tag. The reply string is the only outcome this
        ''' client reports, so an unknown tag raises an exception here only if the service faults.
        ''' </summary>
        Public Function AFTAPIRemoveObject(ByVal ObjectType As AFTAPIObjectType, ByVal ObjectTag As Integer) As String Implements IAFTAPI.AFTAPIRemoveObject
            Return MyBase.Channel.AFTAPIRemoveObject(ObjectType, ObjectTag)
        End Function
        
        ''' <summary>
        ''' Async twin of the removal.
        ''' </summary>
        Public Function AFTAPIRemoveObjectAsync(ByVal ObjectType As AFTAPIObjectType, ByVal ObjectTag As Integer) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIRemoveObjectAsync
            Return MyBase.Channel.AFTAPIRemoveObjectAsync(ObjectType, ObjectTag)
        End Function
        
        ''' <summary>
        ''' Requests a junction of type JctType with tag ObjectTag at the given position; the
        ''' coordinates are sent as Double without rounding or range checks.
        ''' </summary>
        Public Function AFTAPIAddJctByCoords(ByVal JctType As GlobalDeclarationsJunctionTypeEnum, ByVal ObjectTag As Integer, ByVal XCoord As Double, ByVal YCoord As Double) As String Implements IAFTAPI.AFTAPIAddJctByCoords
            Return MyBase.Channel.AFTAPIAddJctByCoords(JctType, ObjectTag, XCoord, YCoord)
        End Function
        
        ''' <summary>
        ''' Async form of placing a junction by coordinates.
        ''' </summary>
        Public Function AFTAPIAddJctByCoordsAsync(ByVal JctType As GlobalDeclarationsJunctionTypeEnum, ByVal ObjectTag As Integer, ByVal XCoord As Double, ByVal YCoord As Double) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIAddJctByCoordsAsync
            Return MyBase.Channel.AFTAPIAddJctByCoordsAsync(JctType, ObjectTag, XCoord, YCoord)
        End Function
        
        ''' <summary>
        ''' Adds a junction attached to the existing pipe ConnectToPipeTag instead of at
        ''' coordinates. PipeInletOutlet is free text, so its accepted spellings are decided by the
        ''' service.
        ''' </summary>
        Public Function AFTAPIAddJct(ByVal JctType As GlobalDeclarationsJunctionTypeEnum, ByVal ObjectTag As Integer, ByVal ConnectToPipeTag As Integer, ByVal PipeInletOutlet As String) As String Implements IAFTAPI.AFTAPIAddJct
            Return MyBase.Channel.AFTAPIAddJct(JctType, ObjectTag, ConnectToPipeTag, PipeInletOutlet)
        End Function
        
        ''' <summary>
        ''' Async twin of adding a junction onto a pipe.
        ''' </summary>
        Public Function AFTAPIAddJctAsync(ByVal JctType As GlobalDeclarationsJunctionTypeEnum, ByVal ObjectTag As Integer, ByVal ConnectToPipeTag As Integer, ByVal PipeInletOutlet As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIAddJctAsync
            Return MyBase.Channel.AFTAPIAddJctAsync(JctType, ObjectTag, ConnectToPipeTag, PipeInletOutlet)
        End Function
        
        ''' <summary>
        ''' Adds a pipe with tag ObjectTag between two points given as four Doubles, From before To.
        ''' </summary>
        Public Function AFTAPIAddPipeByCoords(ByVal ObjectTag As Integer, ByVal FromXCoord As Double, ByVal FromYCoord As Double, ByVal ToXCoord As Double, ByVal ToYCoord As Double) As String Implements IAFTAPI.AFTAPIAddPipeByCoords
            Return MyBase.Channel.AFTAPIAddPipeByCoords(ObjectTag, FromXCoord, FromYCoord, ToXCoord, ToYCoord)
        End Function
        
        ''' <summary>
        ''' Async form of adding a pipe by coordinates.
        ''' </summary>
        Public Function AFTAPIAddPipeByCoordsAsync(ByVal ObjectTag As Integer, ByVal FromXCoord As Double, ByVal FromYCoord As Double, ByVal ToXCoord As Double, ByVal ToYCoord As Double) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIAddPipeByCoordsAsync
            Return MyBase.Channel.AFTAPIAddPipeByCoordsAsync(ObjectTag, FromXCoord, FromYCoord, ToXCoord, ToYCoord)
        End Function
        
        ''' <summary>
        ''' Adds a pipe between two junction tags; ConnectFromJctTag and ConnectToJctTag are sent in
        ''' the order given, with no check that they differ.
        ''' </summary>
        Public Function AFTAPIAddPipe(ByVal ObjectTag As Integer, ByVal ConnectFromJctTag As Integer, ByVal ConnectToJctTag As Integer) As String Implements IAFTAPI.AFTAPIAddPipe
            Return MyBase.Channel.AFTAPIAddPipe(ObjectTag, ConnectFromJctTag, ConnectToJctTag)
        End Function
        
        ''' <summary>
        ''' Async twin of adding a pipe between junctions.
        ''' </summary>
        Public Function AFTAPIAddPipeAsync(ByVal ObjectTag As Integer, ByVal ConnectFromJctTag As Integer, ByVal ConnectToJctTag As Integer) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIAddPipeAsync
            Return MyBase.Channel.AFTAPIAddPipeAsync(ObjectTag, ConnectFromJctTag, ConnectToJctTag)
        End Function
        
        ''' <summary>
        ''' Sends material, size and type as three free-text strings, so their spelling must match
        ''' what the service expects.
        ''' </summary>
        Public Function AFTAPISetPipeMaterialInfo(ByVal PipeTag As Integer, ByVal Material As String, ByVal Size As String, ByVal Type As String) As String Implements IAFTAPI.AFTAPISetPipeMaterialInfo
            Return MyBase.Channel.AFTAPISetPipeMaterialInfo(PipeTag, Material, Size, Type)
        End Function
        
        ''' <summary>
        ''' Async form of the pipe material write.
        ''' </summary>
        Public Function AFTAPISetPipeMaterialInfoAsync(ByVal PipeTag As Integer, ByVal Material As String, ByVal Size As String, ByVal Type As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetPipeMaterialInfoAsync
            Return MyBase.Channel.AFTAPISetPipeMaterialInfoAsync(PipeTag, Material, Size, Type)
        End Function
        
        ''' <summary>
        ''' Temperature carries no unit text, unlike the value setters, so the caller must send it
        ''' in whatever unit the service expects; Fluid picks a member of the standard fluids enum.
        ''' </summary>
        Public Function AFTAPISetFluid(ByVal Fluid As AFTAPIAFTStandardFluids, ByVal Temperature As Double) As String Implements IAFTAPI.AFTAPISetFluid
            Return MyBase.Channel.AFTAPISetFluid(Fluid, Temperature)
        End Function
        
        ''' <summary>
        ''' Async twin of setting the fluid.
        ''' </summary>
        Public Function AFTAPISetFluidAsync(ByVal Fluid As AFTAPIAFTStandardFluids, ByVal Temperature As Double) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetFluidAsync
            Return MyBase.Channel.AFTAPISetFluidAsync(Fluid, Temperature)
        End Function
        
        ''' <summary>
        ''' Scenarios are addressed by full path strings; the parent path and child name are sent
        ''' separately and joined, if at all, by the service.
        ''' </summary>
        Public Function AFTAPICreateScenario(ByVal ParentFullPath As String, ByVal ChildScenarioName As String) As String Implements IAFTAPI.AFTAPICreateScenario
            Return MyBase.Channel.AFTAPICreateScenario(ParentFullPath, ChildScenarioName)
        End Function
        
        ''' <summary>
        ''' Async form of scenario creation.
        ''' </summary>
        Public Function AFTAPICreateScenarioAsync(ByVal ParentFullPath As String, ByVal ChildScenarioName As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPICreateScenarioAsync
            Return MyBase.Channel.AFTAPICreateScenarioAsync(ParentFullPath, ChildScenarioName)
        End Function
        
        ''' <summary>
        ''' Deletes the scenario at the given full path; nothing here asks for confirmation or
        ''' checks the path format.
        ''' </summary>
        Public Function AFTAPIDeleteScenario(ByVal ScenarioFullPath As String) As String Implements IAFTAPI.AFTAPIDeleteScenario
            Return MyBase.Channel.AFTAPIDeleteScenario(ScenarioFullPath)
        End Function
        
        ''' <summary>
        ''' Async twin of scenario deletion.
        ''' </summary>
        Public Function AFTAPIDeleteScenarioAsync(ByVal ScenarioFullPath As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIDeleteScenarioAsync
            Return MyBase.Channel.AFTAPIDeleteScenarioAsync(ScenarioFullPath)
        End Function
        
        ''' <summary>
        ''' Renames by full path plus new name; any reference a caller holds to the old full path is
        ''' not updated by this client.
        ''' </summary>
        Public Function AFTAPIRenameScenario(ByVal ScenarioFullPath As String, ByVal NewName As String) As String Implements IAFTAPI.AFTAPIRenameScenario
            Return MyBase.Channel.AFTAPIRenameScenario(ScenarioFullPath, NewName)
        End Function
        
        ''' <summary>
        ''' Async form of the rename.
        ''' </summary>
        Public Function AFTAPIRenameScenarioAsync(ByVal ScenarioFullPath As String, ByVal NewName As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIRenameScenarioAsync
            Return MyBase.Channel.AFTAPIRenameScenarioAsync(ScenarioFullPath, NewName)
        End Function
        
        ''' <summary>
        ''' Copies the scenario at CloneFromFullPath under CloneToParentFullPath with the name
        ''' CloneName, and IncludeChildren is sent as the flag for child scenarios.
        ''' </summary>
        Public Function AFTAPICloneScenario(ByVal CloneFromFullPath As String, ByVal CloneToParentFullPath As String, ByVal CloneName As String, ByVal IncludeChildren As Boolean) As String Implements IAFTAPI.AFTAPICloneScenario
            Return MyBase.Channel.AFTAPICloneScenario(CloneFromFullPath, CloneToParentFullPath, CloneName, IncludeChildren)
        End Function
        
        ''' <summary>
        ''' Async twin of cloning.
        ''' </summary>
        Public Function AFTAPICloneScenarioAsync(ByVal CloneFromFullPath As String, ByVal CloneToParentFullPath As String, ByVal CloneName As String, ByVal IncludeChildren As Boolean) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPICloneScenarioAsync
            Return MyBase.Channel.AFTAPICloneScenarioAsync(CloneFromFullPath, CloneToParentFullPath, CloneName, IncludeChildren)
        End Function
        
        ''' <summary>
        ''' Promotes the scenario at the given full path; only that path string is sent.
        ''' </summary>
        Public Function AFTAPIPromoteScenario(ByVal ScenarioFullPath As String) As String Implements IAFTAPI.AFTAPIPromoteScenario
            Return MyBase.Channel.AFTAPIPromoteScenario(ScenarioFullPath)
        End Function
        
        ''' <summary>
        ''' Async form of promotion.
        ''' </summary>
        Public Function AFTAPIPromoteScenarioAsync(ByVal ScenarioFullPath As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIPromoteScenarioAsync
            Return MyBase.Channel.AFTAPIPromoteScenarioAsync(ScenarioFullPath)
        End Function
        
        ''' <summary>
        ''' Sends a scenario path string; the parameter is named Path but is unrelated to file
        ''' system paths.
        ''' </summary>
        Public Function AFTAPISetScenario(ByVal Path As String) As String Implements IAFTAPI.AFTAPISetScenario
            Return MyBase.Channel.AFTAPISetScenario(Path)
        End Function
        
        ''' <summary>
        ''' Async twin of setting the scenario.
        ''' </summary>
        Public Function AFTAPISetScenarioAsync(ByVal Path As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISetScenarioAsync
            Return MyBase.Channel.AFTAPISetScenarioAsync(Path)
        End Function
        
        ''' <summary>
        ''' Returns AFTAPIActionErrorEnum rather than a string, so the outcome can be compared
        ''' against enum members; SilentRun is sent as given.
        ''' </summary>
        Public Function AFTAPIStartRun(ByVal SilentRun As Boolean) As AFTAPIActionErrorEnum Implements IAFTAPI.AFTAPIStartRun
            Return MyBase.Channel.AFTAPIStartRun(SilentRun)
        End Function
        
        ''' <summary>
        ''' Async form; the Task completes with the same enum the blocking call returns.
        ''' </summary>
        Public Function AFTAPIStartRunAsync(ByVal SilentRun As Boolean) As System.Threading.Tasks.Task(Of AFTAPIActionErrorEnum) Implements IAFTAPI.AFTAPIStartRunAsync
            Return MyBase.Channel.AFTAPIStartRunAsync(SilentRun)
        End Function
        
        ''' <summary>
        ''' Returns the solver status as an enum. The client adds no delay or caching, so a caller
        ''' that polls it makes a fresh round trip on every call.
        ''' </summary>
        Public Function AFTAPIModelRunStatus() As AFTAPISolverStatus Implements IAFTAPI.AFTAPIModelRunStatus
            Return MyBase.Channel.AFTAPIModelRunStatus()
        End Function
        
        ''' <summary>
        ''' Async twin of the status query, suited to polling without blocking the calling thread.
        ''' </summary>
        Public Function AFTAPIModelRunStatusAsync() As System.Threading.Tasks.Task(Of AFTAPISolverStatus) Implements IAFTAPI.AFTAPIModelRunStatusAsync
            Return MyBase.Channel.AFTAPIModelRunStatusAsync()
        End Function
        
        ''' <summary>
        ''' Boolean query with no arguments; callers can check it before calls that need a model.
        ''' </summary>
        Public Function AFTAPIModelIsDefined() As Boolean Implements IAFTAPI.AFTAPIModelIsDefined
            Return MyBase.Channel.AFTAPIModelIsDefined()
        End Function
        
        ''' <summary>
        ''' Async form of the model check.
        ''' </summary>
        Public Function AFTAPIModelIsDefinedAsync() As System.Threading.Tasks.Task(Of Boolean) Implements IAFTAPI.AFTAPIModelIsDefinedAsync
            Return MyBase.Channel.AFTAPIModelIsDefinedAsync()
        End Function
        
        ''' <summary>
        ''' Boolean query with no arguments, answered entirely by the service.
        ''' </summary>
        Public Function AFTAPIFormIsOpen() As Boolean Implements IAFTAPI.AFTAPIFormIsOpen
            Return MyBase.Channel.AFTAPIFormIsOpen()
        End Function
        
        ''' <summary>
        ''' Async twin of the form check.
        ''' </summary>
        Public Function AFTAPIFormIsOpenAsync() As System.Threading.Tasks.Task(Of Boolean) Implements IAFTAPI.AFTAPIFormIsOpenAsync
            Return MyBase.Channel.AFTAPIFormIsOpenAsync()
        End Function
        
        ''' <summary>
        ''' Cancel, pause and unpause all return AFTAPIActionErrorEnum like AFTAPIStartRun, so
        ''' run-control outcomes share one enum type.
        ''' </summary>
        Public Function AFTAPICancelRun() As AFTAPIActionErrorEnum Implements IAFTAPI.AFTAPICancelRun
            Return MyBase.Channel.AFTAPICancelRun()
        End Function
        
        ''' <summary>
        ''' Async form of cancelling a run.
        ''' </summary>
        Public Function AFTAPICancelRunAsync() As System.Threading.Tasks.Task(Of AFTAPIActionErrorEnum) Implements IAFTAPI.AFTAPICancelRunAsync
            Return MyBase.Channel.AFTAPICancelRunAsync()
        End Function
        
        ''' <summary>
        ''' Returns the action result as an enum; this client keeps no record of whether a run is
        ''' paused.
        ''' </summary>
        Public Function AFTAPIPauseRun() As AFTAPIActionErrorEnum Implements IAFTAPI.AFTAPIPauseRun
            Return MyBase.Channel.AFTAPIPauseRun()
        End Function
        
        ''' <summary>
        ''' Async twin of pausing.
        ''' </summary>
        Public Function AFTAPIPauseRunAsync() As System.Threading.Tasks.Task(Of AFTAPIActionErrorEnum) Implements IAFTAPI.AFTAPIPauseRunAsync
            Return MyBase.Channel.AFTAPIPauseRunAsync()
        End Function
        
        ''' <summary>
        ''' Returns the action result as an enum, the counterpart of AFTAPIPauseRun.
        ''' </summary>
        Public Function AFTAPIUnpauseRun() As AFTAPIActionErrorEnum Implements IAFTAPI.AFTAPIUnpauseRun
            Return MyBase.Channel.AFTAPIUnpauseRun()
        End Function
        
        ''' <summary>
        ''' Async form of unpausing.
        ''' </summary>
        Public Function AFTAPIUnpauseRunAsync() As System.Threading.Tasks.Task(Of AFTAPIActionErrorEnum) Implements IAFTAPI.AFTAPIUnpauseRunAsync
            Return MyBase.Channel.AFTAPIUnpauseRunAsync()
        End Function
        
        ''' <summary>
        ''' Sends the message text as given and returns the service's reply string.
        ''' </summary>
        Public Function AFTAPICreateInformationMessage(ByVal message As String) As String Implements IAFTAPI.AFTAPICreateInformationMessage
            Return MyBase.Channel.AFTAPICreateInformationMessage(message)
        End Function
        
        ''' <summary>
        ''' Async twin of creating a message.
        ''' </summary>
        Public Function AFTAPICreateInformationMessageAsync(ByVal message As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPICreateInformationMessageAsync
            Return MyBase.Channel.AFTAPICreateInformationMessageAsync(message)
        End Function
        
        ''' <summary>
        ''' Takes no arguments; the reply string is the only result.
        ''' </summary>
        Public Function AFTAPICreateNewModel() As String Implements IAFTAPI.AFTAPICreateNewModel
            Return MyBase.Channel.AFTAPICreateNewModel()
        End Function
        
        ''' <summary>
        ''' Async form of creating a model.
        ''' </summary>
        Public Function AFTAPICreateNewModelAsync() As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPICreateNewModelAsync
            Return MyBase.Channel.AFTAPICreateNewModelAsync()
        End Function
        
        ''' <summary>
        ''' FullFilePath is read on the service's side, not by this client, so it must be valid on
        ''' the machine where the service runs.
        ''' </summary>
        Public Function AFTAPIOpenExistingModel(ByVal FullFilePath As String) As String Implements IAFTAPI.AFTAPIOpenExistingModel
            Return MyBase.Channel.AFTAPIOpenExistingModel(FullFilePath)
        End Function
        
        ''' <summary>
        ''' Async twin of opening a model.
        ''' </summary>
        Public Function AFTAPIOpenExistingModelAsync(ByVal FullFilePath As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIOpenExistingModelAsync
            Return MyBase.Channel.AFTAPIOpenExistingModelAsync(FullFilePath)
        End Function
        
        ''' <summary>
        ''' File name and parent directory are sent as separate strings, and any joining into a full
        ''' path happens on the service's side.
        ''' </summary>
        Public Function AFTAPISaveModel(ByVal FileName As String, ByVal ParentDirPath As String) As String Implements IAFTAPI.AFTAPISaveModel
            Return MyBase.Channel.AFTAPISaveModel(FileName, ParentDirPath)
        End Function
        
        ''' <summary>
        ''' Async form of saving a model.
        ''' </summary>
        Public Function AFTAPISaveModelAsync(ByVal FileName As String, ByVal ParentDirPath As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPISaveModelAsync
            Return MyBase.Channel.AFTAPISaveModelAsync(FileName, ParentDirPath)
        End Function
        
        ''' <summary>
        ''' Takes no path, unlike AFTAPISaveModel, and sends nothing but the call itself.
        ''' </summary>
        Public Function AFTAPIOverwriteModel() As String Implements IAFTAPI.AFTAPIOverwriteModel
            Return MyBase.Channel.AFTAPIOverwriteModel()
        End Function
        
        ''' <summary>
        ''' Async twin of overwriting.
        ''' </summary>
        Public Function AFTAPIOverwriteModelAsync() As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIOverwriteModelAsync
            Return MyBase.Channel.AFTAPIOverwriteModelAsync()
        End Function
        
        ''' <summary>
        ''' Returns every object as a single string rather than an array or typed list, so callers
        ''' parse its format themselves.
        ''' </summary>
        Public Function AFTAPIGetAllObjects() As String Implements IAFTAPI.AFTAPIGetAllObjects
            Return MyBase.Channel.AFTAPIGetAllObjects()
        End Function
        
        ''' <summary>
        ''' Async form of listing objects.
        ''' </summary>
        Public Function AFTAPIGetAllObjectsAsync() As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetAllObjectsAsync
            Return MyBase.Channel.AFTAPIGetAllObjectsAsync()
        End Function
        
        ''' <summary>
        ''' Returns model and scenario together in one string, which callers split themselves.
        ''' </summary>
        Public Function AFTAPIGetCurrentModelAndScenario() As String Implements IAFTAPI.AFTAPIGetCurrentModelAndScenario
            Return MyBase.Channel.AFTAPIGetCurrentModelAndScenario()
        End Function
        
        ''' <summary>
        ''' Async twin of the model and scenario query.
        ''' </summary>
        Public Function AFTAPIGetCurrentModelAndScenarioAsync() As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetCurrentModelAndScenarioAsync
            Return MyBase.Channel.AFTAPIGetCurrentModelAndScenarioAsync()
        End Function
        
        ''' <summary>
        ''' Lock and unlock take no arguments and return reply strings; this client does not track
        ''' the lock, so pairing them is up to the caller.
        ''' </summary>
        Public Function AFTAPILockModel() As String Implements IAFTAPI.AFTAPILockModel
            Return MyBase.Channel.AFTAPILockModel()
        End Function
        
        ''' <summary>
        ''' Async form of locking.
        ''' </summary>
        Public Function AFTAPILockModelAsync() As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPILockModelAsync
            Return MyBase.Channel.AFTAPILockModelAsync()
        End Function
        
        ''' <summary>
        ''' Counterpart of AFTAPILockModel; the reply string is returned as is.
        ''' </summary>
        Public Function AFTAPIUnlockModel() As String Implements IAFTAPI.AFTAPIUnlockModel
            Return MyBase.Channel.AFTAPIUnlockModel()
        End Function
        
        ''' <summary>
        ''' Async twin of unlocking.
        ''' </summary>
        Public Function AFTAPIUnlockModelAsync() As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIUnlockModelAsync
            Return MyBase.Channel.AFTAPIUnlockModelAsync()
        End Function
        
        ''' <summary>
        ''' The only operation in this class that returns an array; its length is set entirely by
        ''' the service.
        ''' </summary>
        Public Function AFTAPIGetAllMessages() As String() Implements IAFTAPI.AFTAPIGetAllMessages
            Return MyBase.Channel.AFTAPIGetAllMessages()
        End Function
        
        ''' <summary>
        ''' Async form; the Task yields the same String() the blocking call returns.
        ''' </summary>
        Public Function AFTAPIGetAllMessagesAsync() As System.Threading.Tasks.Task(Of String()) Implements IAFTAPI.AFTAPIGetAllMessagesAsync
            Return MyBase.Channel.AFTAPIGetAllMessagesAsync()
        End Function
        
        ''' <summary>
        ''' Direction is a plain Integer, not an enum, so any value compiles and is sent unchanged;
        ''' the tags come back packed in one string.
        ''' </summary>
        Public Function AFTAPIGetPipeTagsForJunction(ByVal JunctionTag As Integer, ByVal Direction As Integer) As String Implements IAFTAPI.AFTAPIGetPipeTagsForJunction
            Return MyBase.Channel.AFTAPIGetPipeTagsForJunction(JunctionTag, Direction)
        End Function
        
        ''' <summary>
        ''' Async twin of the pipe tag lookup.
        ''' </summary>
        Public Function AFTAPIGetPipeTagsForJunctionAsync(ByVal JunctionTag As Integer, ByVal Direction As Integer) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetPipeTagsForJunctionAsync
            Return MyBase.Channel.AFTAPIGetPipeTagsForJunctionAsync(JunctionTag, Direction)
        End Function
        
        ''' <summary>
        ''' Reads a pipe result by tag through the pipe output enum, which is separate from the pipe
        ''' input enum used by AFTAPIGetPipeInputValue.
        ''' </summary>
        Public Function AFTAPIGetPipeOutputValue(ByVal PipeTag As Integer, ByVal PipeParameter As AFTAPIParametersAPIParamPipeOutput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetPipeOutputValue
            Return MyBase.Channel.AFTAPIGetPipeOutputValue(PipeTag, PipeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the pipe output read.
        ''' </summary>
        Public Function AFTAPIGetPipeOutputValueAsync(ByVal PipeTag As Integer, ByVal PipeParameter As AFTAPIParametersAPIParamPipeOutput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetPipeOutputValueAsync
            Return MyBase.Channel.AFTAPIGetPipeOutputValueAsync(PipeTag, PipeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Adds PipeSection and TimeStep to the tag, so one call returns one value at one section
        ''' and step; for example section 2 at step 10 sends 2 and 10 unchanged, with no range check
        ''' here.
        ''' </summary>
        Public Function AFTAPIGetPipeTransientOutputValue(ByVal PipeTag As Integer, ByVal PipeSection As Integer, ByVal TimeStep As Integer, ByVal PipeParameter As AFTAPIParametersAPIParamPipeTransientOutput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetPipeTransientOutputValue
            Return MyBase.Channel.AFTAPIGetPipeTransientOutputValue(PipeTag, PipeSection, TimeStep, PipeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the transient pipe read; a loop over many steps makes one round trip per
        ''' value.
        ''' </summary>
        Public Function AFTAPIGetPipeTransientOutputValueAsync(ByVal PipeTag As Integer, ByVal PipeSection As Integer, ByVal TimeStep As Integer, ByVal PipeParameter As AFTAPIParametersAPIParamPipeTransientOutput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetPipeTransientOutputValueAsync
            Return MyBase.Channel.AFTAPIGetPipeTransientOutputValueAsync(PipeTag, PipeSection, TimeStep, PipeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Takes the same transient enum as AFTAPIGetPipeTransientOutputValue but no section or
        ''' step, so the service picks the extreme values itself.
        ''' </summary>
        Public Function AFTAPIGetPipeMaxMinTransientOutputValue(ByVal PipeTag As Integer, ByVal PipeParameter As AFTAPIParametersAPIParamPipeTransientOutput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetPipeMaxMinTransientOutputValue
            Return MyBase.Channel.AFTAPIGetPipeMaxMinTransientOutputValue(PipeTag, PipeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the max and min transient read.
        ''' </summary>
        Public Function AFTAPIGetPipeMaxMinTransientOutputValueAsync(ByVal PipeTag As Integer, ByVal PipeParameter As AFTAPIParametersAPIParamPipeTransientOutput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetPipeMaxMinTransientOutputValueAsync
            Return MyBase.Channel.AFTAPIGetPipeMaxMinTransientOutputValueAsync(PipeTag, PipeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a pipe heat transfer result through its own enum type, separate from the general
        ''' pipe output enum.
        ''' </summary>
        Public Function AFTAPIGetPipeHeatTransferOutputValue(ByVal PipeTag As Integer, ByVal PipeHTParameter As AFTAPIParametersAPIParamPipeHeatTransferOutput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetPipeHeatTransferOutputValue
            Return MyBase.Channel.AFTAPIGetPipeHeatTransferOutputValue(PipeTag, PipeHTParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the heat transfer read.
        ''' </summary>
        Public Function AFTAPIGetPipeHeatTransferOutputValueAsync(ByVal PipeTag As Integer, ByVal PipeHTParameter As AFTAPIParametersAPIParamPipeHeatTransferOutput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetPipeHeatTransferOutputValueAsync
            Return MyBase.Channel.AFTAPIGetPipeHeatTransferOutputValueAsync(PipeTag, PipeHTParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a result shared across junction kinds through the common output enum, the output
        ''' side of AFTAPIGetJunctionCommonInputValue.
        ''' </summary>
        Public Function AFTAPIGetJunctionCommonOutputValue(ByVal JunctionTag As Integer, ByVal JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonOutput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetJunctionCommonOutputValue
            Return MyBase.Channel.AFTAPIGetJunctionCommonOutputValue(JunctionTag, JunctionCommonParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the common junction output read.
        ''' </summary>
        Public Function AFTAPIGetJunctionCommonOutputValueAsync(ByVal JunctionTag As Integer, ByVal JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonOutput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetJunctionCommonOutputValueAsync
            Return MyBase.Channel.AFTAPIGetJunctionCommonOutputValueAsync(JunctionTag, JunctionCommonParameter, Units)
        End Function
        
        ''' <summary>
        ''' Keyed by ForceSetIndex rather than a pipe or junction tag, so the index refers to a
        ''' force set and is sent unchecked.
        ''' </summary>
        Public Function AFTAPIGetPipeForcesOutputValue(ByVal ForceSetIndex As Integer, ByVal ForceParameter As AFTAPIParametersAPIParamPipeForcesOutput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetPipeForcesOutputValue
            Return MyBase.Channel.AFTAPIGetPipeForcesOutputValue(ForceSetIndex, ForceParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the force read.
        ''' </summary>
        Public Function AFTAPIGetPipeForcesOutputValueAsync(ByVal ForceSetIndex As Integer, ByVal ForceParameter As AFTAPIParametersAPIParamPipeForcesOutput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetPipeForcesOutputValueAsync
            Return MyBase.Channel.AFTAPIGetPipeForcesOutputValueAsync(ForceSetIndex, ForceParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a heat exchanger result by junction tag through the output enum, separate from the
        ''' input enum used by AFTAPISetHeatExchangerValue.
        ''' </summary>
        Public Function AFTAPIGetHeatExchangerOutputValue(ByVal JunctionTag As Integer, ByVal HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerOutput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetHeatExchangerOutputValue
            Return MyBase.Channel.AFTAPIGetHeatExchangerOutputValue(JunctionTag, HeatExchangerParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the heat exchanger output read.
        ''' </summary>
        Public Function AFTAPIGetHeatExchangerOutputValueAsync(ByVal JunctionTag As Integer, ByVal HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerOutput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetHeatExchangerOutputValueAsync
            Return MyBase.Channel.AFTAPIGetHeatExchangerOutputValueAsync(JunctionTag, HeatExchangerParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a pump result; the output enum keeps result fields apart from the pump input
        ''' fields.
        ''' </summary>
        Public Function AFTAPIGetPumpOutputValue(ByVal JunctionTag As Integer, ByVal PumpParameter As AFTAPIParametersAPIParamJunctionPumpOutput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetPumpOutputValue
            Return MyBase.Channel.AFTAPIGetPumpOutputValue(JunctionTag, PumpParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the pump output read.
        ''' </summary>
        Public Function AFTAPIGetPumpOutputValueAsync(ByVal JunctionTag As Integer, ByVal PumpParameter As AFTAPIParametersAPIParamJunctionPumpOutput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetPumpOutputValueAsync
            Return MyBase.Channel.AFTAPIGetPumpOutputValueAsync(JunctionTag, PumpParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a slurry result for a pipe by tag, through its own enum type.
        ''' </summary>
        Public Function AFTAPIGetPipeSlurryOutputValue(ByVal PipeTag As Integer, ByVal SlurryParameter As AFTAPIParametersAPIParamPipeSlurryOutput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetPipeSlurryOutputValue
            Return MyBase.Channel.AFTAPIGetPipeSlurryOutputValue(PipeTag, SlurryParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the slurry read.
        ''' </summary>
        Public Function AFTAPIGetPipeSlurryOutputValueAsync(ByVal PipeTag As Integer, ByVal SlurryParameter As AFTAPIParametersAPIParamPipeSlurryOutput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetPipeSlurryOutputValueAsync
            Return MyBase.Channel.AFTAPIGetPipeSlurryOutputValueAsync(PipeTag, SlurryParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a tank result through the tank output enum, separate from the tank input enum.
        ''' </summary>
        Public Function AFTAPIGetTankOutputValue(ByVal JunctionTag As Integer, ByVal TankParameter As AFTAPIParametersAPIParamJunctionTankOutput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetTankOutputValue
            Return MyBase.Channel.AFTAPIGetTankOutputValue(JunctionTag, TankParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the tank output read.
        ''' </summary>
        Public Function AFTAPIGetTankOutputValueAsync(ByVal JunctionTag As Integer, ByVal TankParameter As AFTAPIParametersAPIParamJunctionTankOutput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetTankOutputValueAsync
            Return MyBase.Channel.AFTAPIGetTankOutputValueAsync(JunctionTag, TankParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a valve result; the input counterpart is AFTAPIGetValveInputValue with a different
        ''' enum type.
        ''' </summary>
        Public Function AFTAPIGetValveOutputValue(ByVal JunctionTag As Integer, ByVal ValveParameter As AFTAPIParametersAPIParamJunctionValveOutput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetValveOutputValue
            Return MyBase.Channel.AFTAPIGetValveOutputValue(JunctionTag, ValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the valve output read.
        ''' </summary>
        Public Function AFTAPIGetValveOutputValueAsync(ByVal JunctionTag As Integer, ByVal ValveParameter As AFTAPIParametersAPIParamJunctionValveOutput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetValveOutputValueAsync
            Return MyBase.Channel.AFTAPIGetValveOutputValueAsync(JunctionTag, ValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a pipe input through the same enum type that AFTAPISetPipeValue writes, so a value
        ''' can be written and then read with one enum member.
        ''' </summary>
        Public Function AFTAPIGetPipeInputValue(ByVal PipeTag As Integer, ByVal PipeParameter As AFTAPIParametersAPIParamPipeInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetPipeInputValue
            Return MyBase.Channel.AFTAPIGetPipeInputValue(PipeTag, PipeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the pipe input read.
        ''' </summary>
        Public Function AFTAPIGetPipeInputValueAsync(ByVal PipeTag As Integer, ByVal PipeParameter As AFTAPIParametersAPIParamPipeInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetPipeInputValueAsync
            Return MyBase.Channel.AFTAPIGetPipeInputValueAsync(PipeTag, PipeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a common junction input through the enum shared with AFTAPISetJunctionCommonValue.
        ''' </summary>
        Public Function AFTAPIGetJunctionCommonInputValue(ByVal JunctionTag As Integer, ByVal JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetJunctionCommonInputValue
            Return MyBase.Channel.AFTAPIGetJunctionCommonInputValue(JunctionTag, JunctionCommonParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the common junction input read.
        ''' </summary>
        Public Function AFTAPIGetJunctionCommonInputValueAsync(ByVal JunctionTag As Integer, ByVal JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetJunctionCommonInputValueAsync
            Return MyBase.Channel.AFTAPIGetJunctionCommonInputValueAsync(JunctionTag, JunctionCommonParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads an air valve input; its writer is AFTAPISetAirValveValue.
        ''' </summary>
        Public Function AFTAPIGetAirValveInputValue(ByVal JunctionTag As Integer, ByVal AirValveParameter As AFTAPIParametersAPIParamJunctionAirValveInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetAirValveInputValue
            Return MyBase.Channel.AFTAPIGetAirValveInputValue(JunctionTag, AirValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the air valve read.
        ''' </summary>
        Public Function AFTAPIGetAirValveInputValueAsync(ByVal JunctionTag As Integer, ByVal AirValveParameter As AFTAPIParametersAPIParamJunctionAirValveInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetAirValveInputValueAsync
            Return MyBase.Channel.AFTAPIGetAirValveInputValueAsync(JunctionTag, AirValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads an area-change input by tag, enum member and unit text.
        ''' </summary>
        Public Function AFTAPIGetAreaChangeInputValue(ByVal JunctionTag As Integer, ByVal AreaChangeParameter As AFTAPIParametersAPIParamJunctionAreaChangeInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetAreaChangeInputValue
            Return MyBase.Channel.AFTAPIGetAreaChangeInputValue(JunctionTag, AreaChangeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the area-change read.
        ''' </summary>
        Public Function AFTAPIGetAreaChangeInputValueAsync(ByVal JunctionTag As Integer, ByVal AreaChangeParameter As AFTAPIParametersAPIParamJunctionAreaChangeInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetAreaChangeInputValueAsync
            Return MyBase.Channel.AFTAPIGetAreaChangeInputValueAsync(JunctionTag, AreaChangeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads an assigned-flow input, the read side of AFTAPISetAssignedFlowValue.
        ''' </summary>
        Public Function AFTAPIGetAssignedFlowInputValue(ByVal JunctionTag As Integer, ByVal AssignedFlowParameter As AFTAPIParametersAPIParamJunctionAssignedFlowInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetAssignedFlowInputValue
            Return MyBase.Channel.AFTAPIGetAssignedFlowInputValue(JunctionTag, AssignedFlowParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the assigned-flow read.
        ''' </summary>
        Public Function AFTAPIGetAssignedFlowInputValueAsync(ByVal JunctionTag As Integer, ByVal AssignedFlowParameter As AFTAPIParametersAPIParamJunctionAssignedFlowInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetAssignedFlowInputValueAsync
            Return MyBase.Channel.AFTAPIGetAssignedFlowInputValueAsync(JunctionTag, AssignedFlowParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads an assigned-pressure input, the read side of AFTAPISetAssignedPressureValue.
        ''' </summary>
        Public Function AFTAPIGetAssignedPressureInputValue(ByVal JunctionTag As Integer, ByVal AssignedPressureParameter As AFTAPIParametersAPIParamJunctionAssignedPressureInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetAssignedPressureInputValue
            Return MyBase.Channel.AFTAPIGetAssignedPressureInputValue(JunctionTag, AssignedPressureParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the assigned-pressure read.
        ''' </summary>
        Public Function AFTAPIGetAssignedPressureInputValueAsync(ByVal JunctionTag As Integer, ByVal AssignedPressureParameter As AFTAPIParametersAPIParamJunctionAssignedPressureInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetAssignedPressureInputValueAsync
            Return MyBase.Channel.AFTAPIGetAssignedPressureInputValueAsync(JunctionTag, AssignedPressureParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a branch input through the branch enum shared with AFTAPISetBranchValue.
        ''' </summary>
        Public Function AFTAPIGetBranchInputValue(ByVal JunctionTag As Integer, ByVal BranchParameter As AFTAPIParametersAPIParamJunctionBranchInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetBranchInputValue
            Return MyBase.Channel.AFTAPIGetBranchInputValue(JunctionTag, BranchParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the branch read.
        ''' </summary>
        Public Function AFTAPIGetBranchInputValueAsync(ByVal JunctionTag As Integer, ByVal BranchParameter As AFTAPIParametersAPIParamJunctionBranchInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetBranchInputValueAsync
            Return MyBase.Channel.AFTAPIGetBranchInputValueAsync(JunctionTag, BranchParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a check valve input by tag, enum member and unit text.
        ''' </summary>
        Public Function AFTAPIGetCheckValveInputValue(ByVal JunctionTag As Integer, ByVal CheckValveParameter As AFTAPIParametersAPIParamJunctionCheckValveInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetCheckValveInputValue
            Return MyBase.Channel.AFTAPIGetCheckValveInputValue(JunctionTag, CheckValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the check valve read.
        ''' </summary>
        Public Function AFTAPIGetCheckValveInputValueAsync(ByVal JunctionTag As Integer, ByVal CheckValveParameter As AFTAPIParametersAPIParamJunctionCheckValveInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetCheckValveInputValueAsync
            Return MyBase.Channel.AFTAPIGetCheckValveInputValueAsync(JunctionTag, CheckValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a control valve input, the read side of AFTAPISetControlValveValue.
        ''' </summary>
        Public Function AFTAPIGetControlValveInputValue(ByVal JunctionTag As Integer, ByVal ControlValveParameter As AFTAPIParametersAPIParamJunctionControlValveInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetControlValveInputValue
            Return MyBase.Channel.AFTAPIGetControlValveInputValue(JunctionTag, ControlValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the control valve read.
        ''' </summary>
        Public Function AFTAPIGetControlValveInputValueAsync(ByVal JunctionTag As Integer, ByVal ControlValveParameter As AFTAPIParametersAPIParamJunctionControlValveInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetControlValveInputValueAsync
            Return MyBase.Channel.AFTAPIGetControlValveInputValueAsync(JunctionTag, ControlValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads an elbow input through the enum shared with AFTAPISetElbowValue.
        ''' </summary>
        Public Function AFTAPIGetElbowInputValue(ByVal JunctionTag As Integer, ByVal ElbowParameter As AFTAPIParametersAPIParamJunctionElbowInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetElbowInputValue
            Return MyBase.Channel.AFTAPIGetElbowInputValue(JunctionTag, ElbowParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the elbow read.
        ''' </summary>
        Public Function AFTAPIGetElbowInputValueAsync(ByVal JunctionTag As Integer, ByVal ElbowParameter As AFTAPIParametersAPIParamJunctionElbowInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetElbowInputValueAsync
            Return MyBase.Channel.AFTAPIGetElbowInputValueAsync(JunctionTag, ElbowParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a gas accumulator input, the read side of AFTAPISetGasAccumulatorValue.
        ''' </summary>
        Public Function AFTAPIGetGasAccumulatorInputValue(ByVal JunctionTag As Integer, ByVal GasAccumulatorParameter As AFTAPIParametersAPIParamJunctionGasAccumulatorInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetGasAccumulatorInputValue
            Return MyBase.Channel.AFTAPIGetGasAccumulatorInputValue(JunctionTag, GasAccumulatorParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the gas accumulator read.
        ''' </summary>
        Public Function AFTAPIGetGasAccumulatorInputValueAsync(ByVal JunctionTag As Integer, ByVal GasAccumulatorParameter As AFTAPIParametersAPIParamJunctionGasAccumulatorInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetGasAccumulatorInputValueAsync
            Return MyBase.Channel.AFTAPIGetGasAccumulatorInputValueAsync(JunctionTag, GasAccumulatorParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a general component input by tag, enum member and unit text.
        ''' </summary>
        Public Function AFTAPIGetGeneralComponentInputValue(ByVal JunctionTag As Integer, ByVal GeneralComponentParameter As AFTAPIParametersAPIParamJunctionGeneralComponentInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetGeneralComponentInputValue
            Return MyBase.Channel.AFTAPIGetGeneralComponentInputValue(JunctionTag, GeneralComponentParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the general component read.
        ''' </summary>
        Public Function AFTAPIGetGeneralComponentInputValueAsync(ByVal JunctionTag As Integer, ByVal GeneralComponentParameter As AFTAPIParametersAPIParamJunctionGeneralComponentInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetGeneralComponentInputValueAsync
            Return MyBase.Channel.AFTAPIGetGeneralComponentInputValueAsync(JunctionTag, GeneralComponentParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a heat exchanger input, as opposed to AFTAPIGetHeatExchangerOutputValue, which
        ''' reads results.
        ''' </summary>
        Public Function AFTAPIGetHeatExchangerInputValue(ByVal JunctionTag As Integer, ByVal HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetHeatExchangerInputValue
            Return MyBase.Channel.AFTAPIGetHeatExchangerInputValue(JunctionTag, HeatExchangerParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the heat exchanger input read.
        ''' </summary>
        Public Function AFTAPIGetHeatExchangerInputValueAsync(ByVal JunctionTag As Integer, ByVal HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetHeatExchangerInputValueAsync
            Return MyBase.Channel.AFTAPIGetHeatExchangerInputValueAsync(JunctionTag, HeatExchangerParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a liquid accumulator input, the read side of AFTAPISetLiquidAccumulatorValue.
        ''' </summary>
        Public Function AFTAPIGetLiquidAccumulatorInputValue(ByVal JunctionTag As Integer, ByVal LiquidAccumulatorParameter As AFTAPIParametersAPIParamJunctionLiquidAccumulatorInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetLiquidAccumulatorInputValue
            Return MyBase.Channel.AFTAPIGetLiquidAccumulatorInputValue(JunctionTag, LiquidAccumulatorParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the liquid accumulator read.
        ''' </summary>
        Public Function AFTAPIGetLiquidAccumulatorInputValueAsync(ByVal JunctionTag As Integer, ByVal LiquidAccumulatorParameter As AFTAPIParametersAPIParamJunctionLiquidAccumulatorInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetLiquidAccumulatorInputValueAsync
            Return MyBase.Channel.AFTAPIGetLiquidAccumulatorInputValueAsync(JunctionTag, LiquidAccumulatorParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads an orifice input through the enum shared with AFTAPISetOrificeValue.
        ''' </summary>
        Public Function AFTAPIGetOrificeInputValue(ByVal JunctionTag As Integer, ByVal OrificeParameter As AFTAPIParametersAPIParamJunctionOrificeInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetOrificeInputValue
            Return MyBase.Channel.AFTAPIGetOrificeInputValue(JunctionTag, OrificeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the orifice read.
        ''' </summary>
        Public Function AFTAPIGetOrificeInputValueAsync(ByVal JunctionTag As Integer, ByVal OrificeParameter As AFTAPIParametersAPIParamJunctionOrificeInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetOrificeInputValueAsync
            Return MyBase.Channel.AFTAPIGetOrificeInputValueAsync(JunctionTag, OrificeParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a pump input, as opposed to AFTAPIGetPumpOutputValue, which reads results.
        ''' </summary>
        Public Function AFTAPIGetPumpInputValue(ByVal JunctionTag As Integer, ByVal PumpParameter As AFTAPIParametersAPIParamJunctionPumpInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetPumpInputValue
            Return MyBase.Channel.AFTAPIGetPumpInputValue(JunctionTag, PumpParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the pump input read.
        ''' </summary>
        Public Function AFTAPIGetPumpInputValueAsync(ByVal JunctionTag As Integer, ByVal PumpParameter As AFTAPIParametersAPIParamJunctionPumpInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetPumpInputValueAsync
            Return MyBase.Channel.AFTAPIGetPumpInputValueAsync(JunctionTag, PumpParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a relief valve input, the read side of AFTAPISetReliefValveValue.
        ''' </summary>
        Public Function AFTAPIGetReliefValveInputValue(ByVal JunctionTag As Integer, ByVal ReliefValveParameter As AFTAPIParametersAPIParamJunctionReliefValveInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetReliefValveInputValue
            Return MyBase.Channel.AFTAPIGetReliefValveInputValue(JunctionTag, ReliefValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the relief valve read.
        ''' </summary>
        Public Function AFTAPIGetReliefValveInputValueAsync(ByVal JunctionTag As Integer, ByVal ReliefValveParameter As AFTAPIParametersAPIParamJunctionReliefValveInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetReliefValveInputValueAsync
            Return MyBase.Channel.AFTAPIGetReliefValveInputValueAsync(JunctionTag, ReliefValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a screen input by tag, enum member and unit text.
        ''' </summary>
        Public Function AFTAPIGetScreenInputValue(ByVal JunctionTag As Integer, ByVal ScreenParameter As AFTAPIParametersAPIParamJunctionScreenInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetScreenInputValue
            Return MyBase.Channel.AFTAPIGetScreenInputValue(JunctionTag, ScreenParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the screen read.
        ''' </summary>
        Public Function AFTAPIGetScreenInputValueAsync(ByVal JunctionTag As Integer, ByVal ScreenParameter As AFTAPIParametersAPIParamJunctionScreenInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetScreenInputValueAsync
            Return MyBase.Channel.AFTAPIGetScreenInputValueAsync(JunctionTag, ScreenParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a spray input through the enum shared with AFTAPISetSprayValue.
        ''' </summary>
        Public Function AFTAPIGetSprayInputValue(ByVal JunctionTag As Integer, ByVal SprayParameter As AFTAPIParametersAPIParamJunctionSprayInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetSprayInputValue
            Return MyBase.Channel.AFTAPIGetSprayInputValue(JunctionTag, SprayParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the spray read.
        ''' </summary>
        Public Function AFTAPIGetSprayInputValueAsync(ByVal JunctionTag As Integer, ByVal SprayParameter As AFTAPIParametersAPIParamJunctionSprayInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetSprayInputValueAsync
            Return MyBase.Channel.AFTAPIGetSprayInputValueAsync(JunctionTag, SprayParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a surge tank input, the read side of AFTAPISetSurgeTankValue.
        ''' </summary>
        Public Function AFTAPIGetSurgeTankInputValue(ByVal JunctionTag As Integer, ByVal SurgeTankParameter As AFTAPIParametersAPIParamJunctionSurgeTankInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetSurgeTankInputValue
            Return MyBase.Channel.AFTAPIGetSurgeTankInputValue(JunctionTag, SurgeTankParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the surge tank read.
        ''' </summary>
        Public Function AFTAPIGetSurgeTankInputValueAsync(ByVal JunctionTag As Integer, ByVal SurgeTankParameter As AFTAPIParametersAPIParamJunctionSurgeTankInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetSurgeTankInputValueAsync
            Return MyBase.Channel.AFTAPIGetSurgeTankInputValueAsync(JunctionTag, SurgeTankParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a tank input, as opposed to AFTAPIGetTankOutputValue, which reads results.
        ''' </summary>
        Public Function AFTAPIGetTankInputValue(ByVal JunctionTag As Integer, ByVal TankParameter As AFTAPIParametersAPIParamJunctionTankInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetTankInputValue
            Return MyBase.Channel.AFTAPIGetTankInputValue(JunctionTag, TankParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async twin of the tank input read.
        ''' </summary>
        Public Function AFTAPIGetTankInputValueAsync(ByVal JunctionTag As Integer, ByVal TankParameter As AFTAPIParametersAPIParamJunctionTankInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetTankInputValueAsync
            Return MyBase.Channel.AFTAPIGetTankInputValueAsync(JunctionTag, TankParameter, Units)
        End Function
        
        ''' <summary>
        ''' Reads a three-way valve input, the read side of AFTAPISetThreeWayValveValue.
        ''' </summary>
        Public Function AFTAPIGetThreeWayValveInputValue(ByVal JunctionTag As Integer, ByVal ThreeWayValveParameter As AFTAPIParametersAPIParamJunctionThreeWayValveInput, ByVal Units As String) As String Implements IAFTAPI.AFTAPIGetThreeWayValveInputValue
            Return MyBase.Channel.AFTAPIGetThreeWayValveInputValue(JunctionTag, ThreeWayValveParameter, Units)
        End Function
        
        ''' <summary>
        ''' Async form of the three-way valve read, returning the channel's Task unawaited like
        ''' every other Async member here.
        ''' </summary>
        Public Function AFTAPIGetThreeWayValveInputValueAsync(ByVal JunctionTag As Integer, ByVal ThreeWayValveParameter As AFTAPIParametersAPIParamJunctionThreeWayValveInput, ByVal Units As String) As System.Threading.Tasks.Task(Of String) Implements IAFTAPI.AFTAPIGetThreeWayValveInputValueAsync
            Return MyBase.Channel.AFTAPIGetThreeWayValveInputValueAsync(JunctionTag, ThreeWayValveParameter, Units)
        End Function
    End Class
End Namespace
