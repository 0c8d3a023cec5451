' Declares the WCF service contract through which a client drives a piping model remotely: it
' reads and writes pipe and junction inputs by integer tag, adds and removes pipes and junctions,
' edits the scenario tree, opens and saves models, starts and steers a solver run, and reads
' results. Each operation appears twice, as a blocking call and as a Task-returning twin with the
' same Action and ReplyAction, so both reach one SOAP operation and a caller picks whichever suits
' its thread. Almost every operation answers with a String. Run control returns
' AFTAPIActionErrorEnum or AFTAPISolverStatus, two operations return Boolean and the message query
' returns a String array. Every operation is request-reply, and the contract declares no session,
' callback or ordering attributes, so any sequencing of calls is left to the caller.
Imports System.ServiceModel

Namespace ArrowAPI
''' <summary>
''' GeneratedCode marks the interface as tool output. ConfigurationName is the contract name a
''' client endpoint in configuration must match. Renaming the interface or its namespace without
''' changing that string means an endpoint lookup by contract name no longer finds it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0"),
 ServiceContract(ConfigurationName:="ArrowAPI.IAFTAPI")>
Public Interface IAFTAPI

    ''' <summary>
    ''' Reads one valve input for the junction whose tag is JunctionTag. ValveParameter selects
    ''' which input, and Units names the unit the caller wants the value expressed in; both go over
    ''' the wire unchanged. The answer is a String rather than a number, so turning it into a
    ''' numeric value is the caller's job.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetValveInputValueResponse")>
    Function AFTAPIGetValveInputValue(JunctionTag As Integer, ValveParameter As AFTAPIParametersAPIParamJunctionValveInput, Units As String) As String

    ''' <summary>
    ''' This is the Task-returning twin of the call above, repeating its Action and ReplyAction so
    ''' the channel treats both as one operation. The Task completes when the reply arrives, and a
    ''' fault from the service surfaces as an exception when the Task is awaited.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetValveInputValueResponse")>
    Function AFTAPIGetValveInputValueAsync(JunctionTag As Integer, ValveParameter As AFTAPIParametersAPIParamJunctionValveInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' This has the same shape as the valve getter but takes a venturi parameter type. JunctionTag
    ''' is a plain Integer that says nothing about the junction's kind, so pairing a tag with the
    ''' matching selector type is left to the caller.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetVenturiInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetVenturiInputValueResponse")>
    Function AFTAPIGetVenturiInputValue(JunctionTag As Integer, VenturiParameter As AFTAPIParametersAPIParamJunctionVenturiInput, Units As String) As String

    ''' <summary>
    ''' Its parameter names and order must stay identical to the synchronous form, because both
    ''' describe the same request message body.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetVenturiInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetVenturiInputValueResponse")>
    Function AFTAPIGetVenturiInputValueAsync(JunctionTag As Integer, VenturiParameter As AFTAPIParametersAPIParamJunctionVenturiInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Weir parameters travel in their own type, AFTAPIParametersAPIParamJunctionWeirInput. A valve
    ''' or venturi selector therefore cannot be passed here by mistake, even though all three
    ''' getters share the same Integer tag space.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetWeirInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetWeirInputValueResponse")>
    Function AFTAPIGetWeirInputValue(JunctionTag As Integer, WeirParameter As AFTAPIParametersAPIParamJunctionWeirInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetWeirInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetWeirInputValueResponse")>
    Function AFTAPIGetWeirInputValueAsync(JunctionTag As Integer, WeirParameter As AFTAPIParametersAPIParamJunctionWeirInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Unlike the junction getters, this addresses no pipe or junction. AnalysisParameter alone
    ''' picks the fluid property, and Units chooses the unit of the returned text.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetFluidPropertiesValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetFluidPropertiesValueResponse")>
    Function AFTAPIGetFluidPropertiesValue(AnalysisParameter As AFTAPIParametersAPIParamFluidProperties, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetFluidPropertiesValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetFluidPropertiesValueResponse")>
    Function AFTAPIGetFluidPropertiesValueAsync(AnalysisParameter As AFTAPIParametersAPIParamFluidProperties, Units As String) As Task(Of String)

    ''' <summary>
    ''' This call is also tag-free. Its selector, AFTAPIParametersAPIParamImpulseSectioning, is the
    ''' same type that AFTAPISetImpulseSectioningValue takes, so one selector value serves both the
    ''' read and the write.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetImpulseSectioningValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetImpulseSectioningValueResponse")>
    Function AFTAPIGetImpulseSectioningValue(AnalysisParameter As AFTAPIParametersAPIParamImpulseSectioning, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetImpulseSectioningValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetImpulseSectioningValueResponse")>
    Function AFTAPIGetImpulseSectioningValueAsync(AnalysisParameter As AFTAPIParametersAPIParamImpulseSectioning, Units As String) As Task(Of String)

    ''' <summary>
    ''' This reads a result not tied to any pipe or junction. Nothing in the call names a model,
    ''' scenario or time step, so what comes back depends on the state the service holds when the
    ''' request arrives.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetGlobalResultsValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetGlobalResultsValueResponse")>
    Function AFTAPIGetGlobalResultsValue(AnalysisParameter As AFTAPIParametersAPIParamGlobalResults, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetGlobalResultsValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetGlobalResultsValueResponse")>
    Function AFTAPIGetGlobalResultsValueAsync(AnalysisParameter As AFTAPIParametersAPIParamGlobalResults, Units As String) As Task(Of String)

    ''' <summary>
    ''' Reads the notes text of one pipe or junction. ObjectType tells the service which kind of
    ''' object ObjectTag refers to, because the bare Integer tag does not carry that on its own.
    ''' There is no Units argument, since the answer is text rather than a measured value.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIPipeOrJunctionNotes", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIPipeOrJunctionNotesResponse")>
    Function AFTAPIPipeOrJunctionNotes(ObjectType As AFTAPIObjectType, ObjectTag As Integer) As String

    ''' <summary>
    ''' The awaitable form lets a client fetch notes for many objects without blocking a thread per
    ''' request. Each Task still maps to one request-reply exchange.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIPipeOrJunctionNotes", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIPipeOrJunctionNotesResponse")>
    Function AFTAPIPipeOrJunctionNotesAsync(ObjectType As AFTAPIObjectType, ObjectTag As Integer) As Task(Of String)

    ''' <summary>
    ''' Writes one pipe input. PipeParameter names the field, UserValueString carries the new value
    ''' as text, and Units states the unit that text is in. The String reply is the only result the
    ''' contract returns for the write.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetPipeValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetPipeValueResponse")>
    Function AFTAPISetPipeValue(PipeTag As Integer, PipeParameter As AFTAPIParametersAPIParamPipeInput, UserValueString As String, Units As String) As String

    ''' <summary>
    ''' The write happens on the service whenever the request is handled. Awaiting this Task is the
    ''' only way to know it finished before a later call relies on the new value.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetPipeValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetPipeValueResponse")>
    Function AFTAPISetPipeValueAsync(PipeTag As Integer, PipeParameter As AFTAPIParametersAPIParamPipeInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Writes an input shared by junctions in general, as opposed to the kind-specific setters that
    ''' follow. Every later junction setter keeps this same four-part shape of tag, parameter
    ''' selector, value text and units.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetJunctionCommonValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetJunctionCommonValueResponse")>
    Function AFTAPISetJunctionCommonValue(JunctionTag As Integer, JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetJunctionCommonValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetJunctionCommonValueResponse")>
    Function AFTAPISetJunctionCommonValueAsync(JunctionTag As Integer, JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' This is the first of the kind-specific setters. Its selector type is the same one the air
    ''' valve getter uses, so a field read there can be written back here with the same selector and
    ''' Units string.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetAirValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetAirValveValueResponse")>
    Function AFTAPISetAirValveValue(JunctionTag As Integer, AirValveParameter As AFTAPIParametersAPIParamJunctionAirValveInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetAirValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetAirValveValueResponse")>
    Function AFTAPISetAirValveValueAsync(JunctionTag As Integer, AirValveParameter As AFTAPIParametersAPIParamJunctionAirValveInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Area change inputs go through AFTAPIParametersAPIParamJunctionAreaChangeInput. Because Units
    ''' travels separately from the value, the caller can supply the value in any unit it names here
    ''' and need not convert it first.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetAreaChangeValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetAreaChangeValueResponse")>
    Function AFTAPISetAreaChangeValue(JunctionTag As Integer, AreaChangeParameter As AFTAPIParametersAPIParamJunctionAreaChangeInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetAreaChangeValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetAreaChangeValueResponse")>
    Function AFTAPISetAreaChangeValueAsync(JunctionTag As Integer, AreaChangeParameter As AFTAPIParametersAPIParamJunctionAreaChangeInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Value and unit are separate arguments. For example, setting an assigned flow of 100 in some
    ''' flow unit sends "100" as UserValueString and that unit's name as Units.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetAssignedFlowValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetAssignedFlowValueResponse")>
    Function AFTAPISetAssignedFlowValue(JunctionTag As Integer, AssignedFlowParameter As AFTAPIParametersAPIParamJunctionAssignedFlowInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetAssignedFlowValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetAssignedFlowValueResponse")>
    Function AFTAPISetAssignedFlowValueAsync(JunctionTag As Integer, AssignedFlowParameter As AFTAPIParametersAPIParamJunctionAssignedFlowInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Assigned pressure inputs are written here. The matching read is
    ''' AFTAPIGetAssignedPressureInputValue, which takes the same selector type and a Units string
    ''' but no value.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetAssignedPressureValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetAssignedPressureValueResponse")>
    Function AFTAPISetAssignedPressureValue(JunctionTag As Integer, AssignedPressureParameter As AFTAPIParametersAPIParamJunctionAssignedPressureInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetAssignedPressureValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetAssignedPressureValueResponse")>
    Function AFTAPISetAssignedPressureValueAsync(JunctionTag As Integer, AssignedPressureParameter As AFTAPIParametersAPIParamJunctionAssignedPressureInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Branch inputs use their own selector type. A branch junction can link several pipes, but
    ''' this call still names only the junction tag; the pipes attached to it can be listed with
    ''' AFTAPIGetPipeTagsForJunction.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetBranchValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetBranchValueResponse")>
    Function AFTAPISetBranchValue(JunctionTag As Integer, BranchParameter As AFTAPIParametersAPIParamJunctionBranchInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetBranchValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetBranchValueResponse")>
    Function AFTAPISetBranchValueAsync(JunctionTag As Integer, BranchParameter As AFTAPIParametersAPIParamJunctionBranchInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Check valve inputs go through AFTAPIParametersAPIParamJunctionCheckValveInput, a type
    ''' separate from the plain valve selector. The check valve and plain valve setters are
    ''' therefore not interchangeable even for fields with similar names.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetCheckValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetCheckValveValueResponse")>
    Function AFTAPISetCheckValveValue(JunctionTag As Integer, CheckValveParameter As AFTAPIParametersAPIParamJunctionCheckValveInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetCheckValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetCheckValveValueResponse")>
    Function AFTAPISetCheckValveValueAsync(JunctionTag As Integer, CheckValveParameter As AFTAPIParametersAPIParamJunctionCheckValveInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Control valve inputs are written here. The same selector type drives
    ''' AFTAPIGetControlValveInputValue, so a get-modify-set cycle can reuse one parameter value.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetControlValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetControlValveValueResponse")>
    Function AFTAPISetControlValveValue(JunctionTag As Integer, ControlValveParameter As AFTAPIParametersAPIParamJunctionControlValveInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetControlValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetControlValveValueResponse")>
    Function AFTAPISetControlValveValueAsync(JunctionTag As Integer, ControlValveParameter As AFTAPIParametersAPIParamJunctionControlValveInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Elbow inputs follow the common setter shape. The tag, selector, value text and units are
    ''' passed straight through to the service.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetElbowValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetElbowValueResponse")>
    Function AFTAPISetElbowValue(JunctionTag As Integer, ElbowParameter As AFTAPIParametersAPIParamJunctionElbowInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetElbowValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetElbowValueResponse")>
    Function AFTAPISetElbowValueAsync(JunctionTag As Integer, ElbowParameter As AFTAPIParametersAPIParamJunctionElbowInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Gas accumulator inputs use their own selector type, distinct from the liquid accumulator
    ''' selector used by AFTAPISetLiquidAccumulatorValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetGasAccumulatorValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetGasAccumulatorValueResponse")>
    Function AFTAPISetGasAccumulatorValue(JunctionTag As Integer, GasAccumulatorParameter As AFTAPIParametersAPIParamJunctionGasAccumulatorInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetGasAccumulatorValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetGasAccumulatorValueResponse")>
    Function AFTAPISetGasAccumulatorValueAsync(JunctionTag As Integer, GasAccumulatorParameter As AFTAPIParametersAPIParamJunctionGasAccumulatorInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' General component inputs are written here. The matching getter,
    ''' AFTAPIGetGeneralComponentInputValue, appears in the get group near the end of the interface.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetGeneralComponentValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetGeneralComponentValueResponse")>
    Function AFTAPISetGeneralComponentValue(JunctionTag As Integer, GeneralComponentParameter As AFTAPIParametersAPIParamJunctionGeneralComponentInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetGeneralComponentValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetGeneralComponentValueResponse")>
    Function AFTAPISetGeneralComponentValueAsync(JunctionTag As Integer, GeneralComponentParameter As AFTAPIParametersAPIParamJunctionGeneralComponentInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Heat exchanger inputs use AFTAPIParametersAPIParamJunctionHeatExchangerInput. Heat exchanger
    ''' results are read through a different selector type with AFTAPIGetHeatExchangerOutputValue,
    ''' so input and output fields are kept apart.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetHeatExchangerValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetHeatExchangerValueResponse")>
    Function AFTAPISetHeatExchangerValue(JunctionTag As Integer, HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetHeatExchangerValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetHeatExchangerValueResponse")>
    Function AFTAPISetHeatExchangerValueAsync(JunctionTag As Integer, HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Liquid accumulator inputs are written with their own selector type. This is the counterpart
    ''' of the gas accumulator setter above.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetLiquidAccumulatorValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetLiquidAccumulatorValueResponse")>
    Function AFTAPISetLiquidAccumulatorValue(JunctionTag As Integer, LiquidAccumulatorParameter As AFTAPIParametersAPIParamJunctionLiquidAccumulatorInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetLiquidAccumulatorValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetLiquidAccumulatorValueResponse")>
    Function AFTAPISetLiquidAccumulatorValueAsync(JunctionTag As Integer, LiquidAccumulatorParameter As AFTAPIParametersAPIParamJunctionLiquidAccumulatorInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Orifice inputs follow the common shape. Units applies to the value text, so a dimensionless
    ''' field would still need whatever Units string the service accepts for it.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetOrificeValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetOrificeValueResponse")>
    Function AFTAPISetOrificeValue(JunctionTag As Integer, OrificeParameter As AFTAPIParametersAPIParamJunctionOrificeInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetOrificeValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetOrificeValueResponse")>
    Function AFTAPISetOrificeValueAsync(JunctionTag As Integer, OrificeParameter As AFTAPIParametersAPIParamJunctionOrificeInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Pump inputs use AFTAPIParametersAPIParamJunctionPumpInput. Pump results come back through
    ''' AFTAPIGetPumpOutputValue with a separate output selector.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetPumpValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetPumpValueResponse")>
    Function AFTAPISetPumpValue(JunctionTag As Integer, PumpParameter As AFTAPIParametersAPIParamJunctionPumpInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetPumpValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetPumpValueResponse")>
    Function AFTAPISetPumpValueAsync(JunctionTag As Integer, PumpParameter As AFTAPIParametersAPIParamJunctionPumpInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Relief valve inputs are written here. Their selector type is separate from the valve, check
    ''' valve and control valve selectors.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetReliefValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetReliefValveValueResponse")>
    Function AFTAPISetReliefValveValue(JunctionTag As Integer, ReliefValveParameter As AFTAPIParametersAPIParamJunctionReliefValveInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetReliefValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetReliefValveValueResponse")>
    Function AFTAPISetReliefValveValueAsync(JunctionTag As Integer, ReliefValveParameter As AFTAPIParametersAPIParamJunctionReliefValveInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Screen inputs follow the common setter shape and pair with AFTAPIGetScreenInputValue, which
    ''' reads the same selector type.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetScreenValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetScreenValueResponse")>
    Function AFTAPISetScreenValue(JunctionTag As Integer, ScreenParameter As AFTAPIParametersAPIParamJunctionScreenInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetScreenValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetScreenValueResponse")>
    Function AFTAPISetScreenValueAsync(JunctionTag As Integer, ScreenParameter As AFTAPIParametersAPIParamJunctionScreenInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Spray inputs are written here, and AFTAPIGetSprayInputValue reads them back with the same
    ''' selector type.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetSprayValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetSprayValueResponse")>
    Function AFTAPISetSprayValue(JunctionTag As Integer, SprayParameter As AFTAPIParametersAPIParamJunctionSprayInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetSprayValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetSprayValueResponse")>
    Function AFTAPISetSprayValueAsync(JunctionTag As Integer, SprayParameter As AFTAPIParametersAPIParamJunctionSprayInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Surge tank inputs use their own selector type, separate from the tank selector used by
    ''' AFTAPISetTankValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetSurgeTankValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetSurgeTankValueResponse")>
    Function AFTAPISetSurgeTankValue(JunctionTag As Integer, SurgeTankParameter As AFTAPIParametersAPIParamJunctionSurgeTankInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetSurgeTankValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetSurgeTankValueResponse")>
    Function AFTAPISetSurgeTankValueAsync(JunctionTag As Integer, SurgeTankParameter As AFTAPIParametersAPIParamJunctionSurgeTankInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Tank inputs are written with AFTAPIParametersAPIParamJunctionTankInput. Tank results use the
    ''' separate output selector taken by AFTAPIGetTankOutputValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetTankValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetTankValueResponse")>
    Function AFTAPISetTankValue(JunctionTag As Integer, TankParameter As AFTAPIParametersAPIParamJunctionTankInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetTankValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetTankValueResponse")>
    Function AFTAPISetTankValueAsync(JunctionTag As Integer, TankParameter As AFTAPIParametersAPIParamJunctionTankInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Three-way valve inputs are written here. The call still carries only one JunctionTag, with
    ''' no argument that names a particular connected pipe.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetThreeWayValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetThreeWayValveValueResponse")>
    Function AFTAPISetThreeWayValveValue(JunctionTag As Integer, ThreeWayValveParameter As AFTAPIParametersAPIParamJunctionThreeWayValveInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetThreeWayValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetThreeWayValveValueResponse")>
    Function AFTAPISetThreeWayValveValueAsync(JunctionTag As Integer, ThreeWayValveParameter As AFTAPIParametersAPIParamJunctionThreeWayValveInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Writes a valve input using the same AFTAPIParametersAPIParamJunctionValveInput selector that
    ''' AFTAPIGetValveInputValue reads. A read followed by a write can therefore share one parameter
    ''' value and one Units string.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetValveValueResponse")>
    Function AFTAPISetValveValue(JunctionTag As Integer, ValveParameter As AFTAPIParametersAPIParamJunctionValveInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetValveValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetValveValueResponse")>
    Function AFTAPISetValveValueAsync(JunctionTag As Integer, ValveParameter As AFTAPIParametersAPIParamJunctionValveInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' This is the setter matching AFTAPIGetVenturiInputValue near the top of the interface, and it
    ''' takes the same venturi selector type.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetVenturiValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetVenturiValueResponse")>
    Function AFTAPISetVenturiValue(JunctionTag As Integer, VenturiParameter As AFTAPIParametersAPIParamJunctionVenturiInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetVenturiValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetVenturiValueResponse")>
    Function AFTAPISetVenturiValueAsync(JunctionTag As Integer, VenturiParameter As AFTAPIParametersAPIParamJunctionVenturiInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' This is the setter matching AFTAPIGetWeirInputValue, and it takes the same weir selector
    ''' type. It is the last of the kind-specific junction setters.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetWeirValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetWeirValueResponse")>
    Function AFTAPISetWeirValue(JunctionTag As Integer, WeirParameter As AFTAPIParametersAPIParamJunctionWeirInput, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetWeirValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetWeirValueResponse")>
    Function AFTAPISetWeirValueAsync(JunctionTag As Integer, WeirParameter As AFTAPIParametersAPIParamJunctionWeirInput, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Writes one cell of a junction's transient event data. EventToSet picks the event, Row and
    ''' Col pick the cell, and the value arrives as text. Unlike the other setters there is no Units
    ''' argument, so this call gives the caller no way to state a unit for the value.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetTransientDataPoint", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetTransientDataPointResponse")>
    Function AFTAPISetTransientDataPoint(JunctionTag As Integer, EventToSet As AFTAPITransientEventNum, Row As Integer, Col As Integer, UserValueString As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetTransientDataPoint", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetTransientDataPointResponse")>
    Function AFTAPISetTransientDataPointAsync(JunctionTag As Integer, EventToSet As AFTAPITransientEventNum, Row As Integer, Col As Integer, UserValueString As String) As Task(Of String)

    ''' <summary>
    ''' This is the setter counterpart of the fluid properties getter. It takes the same selector
    ''' plus a value string and its units, and no tag because it addresses no single pipe or
    ''' junction.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetFluidPropertiesValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetFluidPropertiesValueResponse")>
    Function AFTAPISetFluidPropertiesValue(AnalysisParameter As AFTAPIParametersAPIParamFluidProperties, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetFluidPropertiesValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetFluidPropertiesValueResponse")>
    Function AFTAPISetFluidPropertiesValueAsync(AnalysisParameter As AFTAPIParametersAPIParamFluidProperties, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' This is the write side of the impulse sectioning selector. It mirrors the fluid properties
    ''' setter in taking a selector, value text and units with no object tag.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetImpulseSectioningValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetImpulseSectioningValueResponse")>
    Function AFTAPISetImpulseSectioningValue(AnalysisParameter As AFTAPIParametersAPIParamImpulseSectioning, UserValueString As String, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetImpulseSectioningValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetImpulseSectioningValueResponse")>
    Function AFTAPISetImpulseSectioningValueAsync(AnalysisParameter As AFTAPIParametersAPIParamImpulseSectioning, UserValueString As String, Units As String) As Task(Of String)

    ''' <summary>
    ''' Writes the notes of one pipe or junction from UserValueString. The object is picked by the
    ''' same ObjectType and ObjectTag pair the notes getter uses, and there is no Units argument.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetPipeOrJunctionNotes", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetPipeOrJunctionNotesResponse")>
    Function AFTAPISetPipeOrJunctionNotes(ObjectType As AFTAPIObjectType, ObjectTag As Integer, UserValueString As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetPipeOrJunctionNotes", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetPipeOrJunctionNotesResponse")>
    Function AFTAPISetPipeOrJunctionNotesAsync(ObjectType As AFTAPIObjectType, ObjectTag As Integer, UserValueString As String) As Task(Of String)

    '********--CREATE/DELETE NODES AND PIPES--********
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIRemoveObject", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIRemoveObjectResponse")>
    Function AFTAPIRemoveObject(ObjectType As AFTAPIObjectType, ObjectTag As Integer) As String

    ''' <summary>
    ''' This is the awaitable form of the removal. Like the blocking form, it identifies its target
    ''' by ObjectType plus ObjectTag, the same pair the notes calls use.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIRemoveObject", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIRemoveObjectResponse")>
    Function AFTAPIRemoveObjectAsync(ObjectType As AFTAPIObjectType, ObjectTag As Integer) As Task(Of String)

    ''' <summary>
    ''' Creates a junction of kind JctType at the point XCoord, YCoord under ObjectTag. The caller
    ''' chooses that tag rather than receiving one back, so it decides the tag under which later
    ''' calls will address the new junction. The String reply is the only result returned.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIAddJctByCoords", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIAddJctByCoordsResponse")>
    Function AFTAPIAddJctByCoords(JctType As GlobalDeclarationsJunctionTypeEnum, ObjectTag As Integer, XCoord As Double, YCoord As Double) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIAddJctByCoords", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIAddJctByCoordsResponse")>
    Function AFTAPIAddJctByCoordsAsync(JctType As GlobalDeclarationsJunctionTypeEnum, ObjectTag As Integer, XCoord As Double, YCoord As Double) As Task(Of String)

    ''' <summary>
    ''' Creates a junction and joins it to the existing pipe ConnectToPipeTag instead of placing it
    ''' by coordinates. PipeInletOutlet is plain text, so the contract itself does not restrict
    ''' which end names are accepted.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIAddJct", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIAddJctResponse")>
    Function AFTAPIAddJct(JctType As GlobalDeclarationsJunctionTypeEnum, ObjectTag As Integer, ConnectToPipeTag As Integer, PipeInletOutlet As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIAddJct", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIAddJctResponse")>
    Function AFTAPIAddJctAsync(JctType As GlobalDeclarationsJunctionTypeEnum, ObjectTag As Integer, ConnectToPipeTag As Integer, PipeInletOutlet As String) As Task(Of String)

    ''' <summary>
    ''' Creates a pipe between two points. The four Doubles run From X, From Y, To X, To Y with
    ''' nothing in their types to tell them apart, so a misplaced argument still compiles.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIAddPipeByCoords", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIAddPipeByCoordsResponse")>
    Function AFTAPIAddPipeByCoords(ObjectTag As Integer, FromXCoord As Double, FromYCoord As Double, ToXCoord As Double, ToYCoord As Double) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIAddPipeByCoords", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIAddPipeByCoordsResponse")>
    Function AFTAPIAddPipeByCoordsAsync(ObjectTag As Integer, FromXCoord As Double, FromYCoord As Double, ToXCoord As Double, ToYCoord As Double) As Task(Of String)

    ''' <summary>
    ''' Creates a pipe between two existing junctions, ConnectFromJctTag then ConnectToJctTag. All
    ''' three arguments are plain Integers, so swapping any two of them compiles without complaint.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIAddPipe", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIAddPipeResponse")>
    Function AFTAPIAddPipe(ObjectTag As Integer, ConnectFromJctTag As Integer, ConnectToJctTag As Integer) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIAddPipe", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIAddPipeResponse")>
    Function AFTAPIAddPipeAsync(ObjectTag As Integer, ConnectFromJctTag As Integer, ConnectToJctTag As Integer) As Task(Of String)

    ''' <summary>
    ''' Sets a pipe's material, size and type as three free-text strings rather than through a
    ''' parameter selector. The contract places no constraint on their values or on which
    ''' combinations go together.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetPipeMaterialInfo", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetPipeMaterialInfoResponse")>
    Function AFTAPISetPipeMaterialInfo(PipeTag As Integer, Material As String, Size As String, Type As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetPipeMaterialInfo", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetPipeMaterialInfoResponse")>
    Function AFTAPISetPipeMaterialInfoAsync(PipeTag As Integer, Material As String, Size As String, Type As String) As Task(Of String)

    ''' <summary>
    ''' Chooses a fluid from AFTAPIAFTStandardFluids together with a temperature given as a plain
    ''' Double. There is no Units argument, so the temperature's unit is not stated anywhere in the
    ''' call.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetFluid", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetFluidResponse")>
    Function AFTAPISetFluid(Fluid As AFTAPIAFTStandardFluids, Temperature As Double) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetFluid", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetFluidResponse")>
    Function AFTAPISetFluidAsync(Fluid As AFTAPIAFTStandardFluids, Temperature As Double) As Task(Of String)

    '********--MODIFY SCENARIO HIERARCHY AND SET ACTIVE SCENARIO--********
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPICreateScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPICreateScenarioResponse")>
    Function AFTAPICreateScenario(ParentFullPath As String, ChildScenarioName As String) As String

    ''' <summary>
    ''' This is the awaitable form of scenario creation. The new child named ChildScenarioName goes
    ''' under the scenario addressed by ParentFullPath, which is a full path string rather than a
    ''' tag.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPICreateScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPICreateScenarioResponse")>
    Function AFTAPICreateScenarioAsync(ParentFullPath As String, ChildScenarioName As String) As Task(Of String)

    ''' <summary>
    ''' Deletes the scenario at ScenarioFullPath. As with every operation in this group, the
    ''' scenario is located by its full path string, and the reply is text.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIDeleteScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIDeleteScenarioResponse")>
    Function AFTAPIDeleteScenario(ScenarioFullPath As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIDeleteScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIDeleteScenarioResponse")>
    Function AFTAPIDeleteScenarioAsync(ScenarioFullPath As String) As Task(Of String)

    ''' <summary>
    ''' Locates the scenario by its full path and gives it NewName. NewName is a bare name rather
    ''' than a path, so it is not meant to move the scenario elsewhere in the tree.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIRenameScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIRenameScenarioResponse")>
    Function AFTAPIRenameScenario(ScenarioFullPath As String, NewName As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIRenameScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIRenameScenarioResponse")>
    Function AFTAPIRenameScenarioAsync(ScenarioFullPath As String, NewName As String) As Task(Of String)

    ''' <summary>
    ''' Copies the scenario at CloneFromFullPath under the parent at CloneToParentFullPath, naming
    ''' the copy CloneName. IncludeChildren decides whether the scenarios below the source come
    ''' along with it.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPICloneScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPICloneScenarioResponse")>
    Function AFTAPICloneScenario(CloneFromFullPath As String, CloneToParentFullPath As String, CloneName As String, IncludeChildren As Boolean) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPICloneScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPICloneScenarioResponse")>
    Function AFTAPICloneScenarioAsync(CloneFromFullPath As String, CloneToParentFullPath As String, CloneName As String, IncludeChildren As Boolean) As Task(Of String)

    ''' <summary>
    ''' Takes only the scenario's full path, so the promotion is described entirely by which
    ''' scenario is named.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIPromoteScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIPromoteScenarioResponse")>
    Function AFTAPIPromoteScenario(ScenarioFullPath As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIPromoteScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIPromoteScenarioResponse")>
    Function AFTAPIPromoteScenarioAsync(ScenarioFullPath As String) As Task(Of String)

    ''' <summary>
    ''' Selects a scenario by Path. The getters and setters carry no scenario argument, so which
    ''' scenario they see is part of the state on the service that this call changes.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetScenarioResponse")>
    Function AFTAPISetScenario(Path As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISetScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISetScenarioResponse")>
    Function AFTAPISetScenarioAsync(Path As String) As Task(Of String)

    '********--MODEL/SCENARIO RUN CONTROL AND STATUS--********
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIStartRun", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIStartRunResponse")>
    Function AFTAPIStartRun(SilentRun As Boolean) As AFTAPIActionErrorEnum

    ''' <summary>
    ''' This is the awaitable form of starting a run, and it yields AFTAPIActionErrorEnum rather
    ''' than text. The contract declares no callback, so the service cannot push progress; a caller
    ''' that needs to know how the run is going has to call AFTAPIModelRunStatus.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIStartRun", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIStartRunResponse")>
    Function AFTAPIStartRunAsync(SilentRun As Boolean) As Task(Of AFTAPIActionErrorEnum)

    ''' <summary>
    ''' Takes no arguments and returns AFTAPISolverStatus, so there is no way to ask about a
    ''' particular run. Callers that wait on a run call this repeatedly.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIModelRunStatus", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIModelRunStatusResponse")>
    Function AFTAPIModelRunStatus() As AFTAPISolverStatus

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIModelRunStatus", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIModelRunStatusResponse")>
    Function AFTAPIModelRunStatusAsync() As Task(Of AFTAPISolverStatus)

    ''' <summary>
    ''' This is a parameterless Boolean check. None of the read or write operations carries a model
    ''' identifier, so this is how a caller can ask whether there is a model for them to act on.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIModelIsDefined", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIModelIsDefinedResponse")>
    Function AFTAPIModelIsDefined() As Boolean

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIModelIsDefined", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIModelIsDefinedResponse")>
    Function AFTAPIModelIsDefinedAsync() As Task(Of Boolean)

    ''' <summary>
    ''' Another parameterless Boolean query. Like AFTAPIModelIsDefined, it reports service-side
    ''' state the caller cannot name directly.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIFormIsOpen", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIFormIsOpenResponse")>
    Function AFTAPIFormIsOpen() As Boolean

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIFormIsOpen", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIFormIsOpenResponse")>
    Function AFTAPIFormIsOpenAsync() As Task(Of Boolean)

    ''' <summary>
    ''' Returns AFTAPIActionErrorEnum like AFTAPIStartRun, so all run-control outcomes are checked
    ''' against the same enumeration. It takes no run identifier.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPICancelRun", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPICancelRunResponse")>
    Function AFTAPICancelRun() As AFTAPIActionErrorEnum

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPICancelRun", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPICancelRunResponse")>
    Function AFTAPICancelRunAsync() As Task(Of AFTAPIActionErrorEnum)

    ''' <summary>
    ''' Pausing takes no arguments and returns the same action enumeration. Resuming is the separate
    ''' AFTAPIUnpauseRun operation.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIPauseRun", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIPauseRunResponse")>
    Function AFTAPIPauseRun() As AFTAPIActionErrorEnum

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIPauseRun", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIPauseRunResponse")>
    Function AFTAPIPauseRunAsync() As Task(Of AFTAPIActionErrorEnum)

    ''' <summary>
    ''' This is the counterpart of AFTAPIPauseRun and reports through the same
    ''' AFTAPIActionErrorEnum.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIUnpauseRun", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIUnpauseRunResponse")>
    Function AFTAPIUnpauseRun() As AFTAPIActionErrorEnum

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIUnpauseRun", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIUnpauseRunResponse")>
    Function AFTAPIUnpauseRunAsync() As Task(Of AFTAPIActionErrorEnum)

    ''' <summary>
    ''' Passes the caller's message text to the service and answers with a String.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPICreateInformationMessage", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPICreateInformationMessageResponse")>
    Function AFTAPICreateInformationMessage(message As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPICreateInformationMessage", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPICreateInformationMessageResponse")>
    Function AFTAPICreateInformationMessageAsync(message As String) As Task(Of String)

    '********--OPEN/CLOSE/LOCK/UNLOCK MODEL--********
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPICreateNewModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPICreateNewModelResponse")>
    Function AFTAPICreateNewModel() As String

    ''' <summary>
    ''' This is the awaitable form of creating a new model. It takes nothing and answers with text,
    ''' like the other model-file operations in this group.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPICreateNewModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPICreateNewModelResponse")>
    Function AFTAPICreateNewModelAsync() As Task(Of String)

    ''' <summary>
    ''' FullFilePath is sent to the service as given. A relative path, or one that exists only on
    ''' the caller's machine, works only if it also makes sense on the machine where the service
    ''' runs.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIOpenExistingModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIOpenExistingModelResponse")>
    Function AFTAPIOpenExistingModel(FullFilePath As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIOpenExistingModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIOpenExistingModelResponse")>
    Function AFTAPIOpenExistingModelAsync(FullFilePath As String) As Task(Of String)

    ''' <summary>
    ''' Takes the file name and its directory as separate strings, FileName and ParentDirPath. This
    ''' differs from AFTAPIOpenExistingModel, which takes one full path.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISaveModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISaveModelResponse")>
    Function AFTAPISaveModel(FileName As String, ParentDirPath As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPISaveModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPISaveModelResponse")>
    Function AFTAPISaveModelAsync(FileName As String, ParentDirPath As String) As Task(Of String)

    ''' <summary>
    ''' Takes no path at all, so where the model is written is decided entirely on the service side.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIOverwriteModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIOverwriteModelResponse")>
    Function AFTAPIOverwriteModel() As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIOverwriteModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIOverwriteModelResponse")>
    Function AFTAPIOverwriteModelAsync() As Task(Of String)

    ''' <summary>
    ''' Returns all objects packed into one String. The contract does not define that text's layout,
    ''' so callers that parse it depend on the service's format.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAllObjects", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAllObjectsResponse")>
    Function AFTAPIGetAllObjects() As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAllObjects", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAllObjectsResponse")>
    Function AFTAPIGetAllObjectsAsync() As Task(Of String)

    ''' <summary>
    ''' Reports the current model and scenario together in a single String. A caller that needs them
    ''' separately has to split the text itself.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetCurrentModelAndScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetCurrentModelAndScenarioResponse")>
    Function AFTAPIGetCurrentModelAndScenario() As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetCurrentModelAndScenario", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetCurrentModelAndScenarioResponse")>
    Function AFTAPIGetCurrentModelAndScenarioAsync() As Task(Of String)

    ''' <summary>
    ''' Locking takes no arguments and answers with text. Nothing in the contract ties a lock to a
    ''' later AFTAPIUnlockModel, so keeping the two matched is up to the caller.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPILockModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPILockModelResponse")>
    Function AFTAPILockModel() As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPILockModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPILockModelResponse")>
    Function AFTAPILockModelAsync() As Task(Of String)

    ''' <summary>
    ''' This is the counterpart of AFTAPILockModel, and it is likewise parameterless with a String
    ''' reply.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIUnlockModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIUnlockModelResponse")>
    Function AFTAPIUnlockModel() As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIUnlockModel", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIUnlockModelResponse")>
    Function AFTAPIUnlockModelAsync() As Task(Of String)

    ''' <summary>
    ''' This is the only operation that returns a String array. Callers should allow for an empty
    ''' array, or Nothing, as well as entries.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAllMessages", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAllMessagesResponse")>
    Function AFTAPIGetAllMessages() As String()

    ''' <summary>
    ''' The Task yields the whole array at once, once the reply has arrived; no partial results are
    ''' delivered.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAllMessages", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAllMessagesResponse")>
    Function AFTAPIGetAllMessagesAsync() As Task(Of String())

    ''' <summary>
    ''' Lists the pipes attached to JunctionTag as a single String. Direction is a bare Integer
    ''' rather than an enum, so the contract itself does not say which values are meaningful.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeTagsForJunction", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeTagsForJunctionResponse")>
    Function AFTAPIGetPipeTagsForJunction(JunctionTag As Integer, Direction As Integer) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeTagsForJunction", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeTagsForJunctionResponse")>
    Function AFTAPIGetPipeTagsForJunctionAsync(JunctionTag As Integer, Direction As Integer) As Task(Of String)

    ''' <summary>
    ''' Reads a result for one pipe. AFTAPIParametersAPIParamPipeOutput is a different type from the
    ''' pipe input selector, so input and output fields cannot be mixed up at compile time.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeOutputValueResponse")>
    Function AFTAPIGetPipeOutputValue(PipeTag As Integer, PipeParameter As AFTAPIParametersAPIParamPipeOutput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeOutputValueResponse")>
    Function AFTAPIGetPipeOutputValueAsync(PipeTag As Integer, PipeParameter As AFTAPIParametersAPIParamPipeOutput, Units As String) As Task(Of String)

    ''' <summary>
    ''' PipeSection and TimeStep select one point along the pipe at one step of the transient
    ''' results. The contract places no bounds on either Integer.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeTransientOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeTransientOutputValueResponse")>
    Function AFTAPIGetPipeTransientOutputValue(PipeTag As Integer, PipeSection As Integer, TimeStep As Integer, PipeParameter As AFTAPIParametersAPIParamPipeTransientOutput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeTransientOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeTransientOutputValueResponse")>
    Function AFTAPIGetPipeTransientOutputValueAsync(PipeTag As Integer, PipeSection As Integer, TimeStep As Integer, PipeParameter As AFTAPIParametersAPIParamPipeTransientOutput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Uses the same transient selector type as the call above but drops PipeSection and TimeStep,
    ''' so one request covers the pipe without naming a point in space or time.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeMaxMinTransientOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeMaxMinTransientOutputValueResponse")>
    Function AFTAPIGetPipeMaxMinTransientOutputValue(PipeTag As Integer, PipeParameter As AFTAPIParametersAPIParamPipeTransientOutput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeMaxMinTransientOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeMaxMinTransientOutputValueResponse")>
    Function AFTAPIGetPipeMaxMinTransientOutputValueAsync(PipeTag As Integer, PipeParameter As AFTAPIParametersAPIParamPipeTransientOutput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Heat transfer results for one pipe have their own selector type,
    ''' AFTAPIParametersAPIParamPipeHeatTransferOutput, separate from the general pipe output
    ''' selector.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeHeatTransferOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeHeatTransferOutputValueResponse")>
    Function AFTAPIGetPipeHeatTransferOutputValue(PipeTag As Integer, PipeHTParameter As AFTAPIParametersAPIParamPipeHeatTransferOutput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeHeatTransferOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeHeatTransferOutputValueResponse")>
    Function AFTAPIGetPipeHeatTransferOutputValueAsync(PipeTag As Integer, PipeHTParameter As AFTAPIParametersAPIParamPipeHeatTransferOutput, Units As String) As Task(Of String)

    ''' <summary>
    ''' This is the output counterpart of the common junction inputs. Its selector type differs from
    ''' AFTAPIParametersAPIParamJunctionCommonInput, so one enumeration cannot address both sides.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetJunctionCommonOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetJunctionCommonOutputValueResponse")>
    Function AFTAPIGetJunctionCommonOutputValue(JunctionTag As Integer, JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonOutput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetJunctionCommonOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetJunctionCommonOutputValueResponse")>
    Function AFTAPIGetJunctionCommonOutputValueAsync(JunctionTag As Integer, JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonOutput, Units As String) As Task(Of String)

    ''' <summary>
    ''' This call is keyed by ForceSetIndex rather than by a pipe or junction tag. The caller
    ''' addresses a force set by its index instead of by a model object.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeForcesOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeForcesOutputValueResponse")>
    Function AFTAPIGetPipeForcesOutputValue(ForceSetIndex As Integer, ForceParameter As AFTAPIParametersAPIParamPipeForcesOutput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeForcesOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeForcesOutputValueResponse")>
    Function AFTAPIGetPipeForcesOutputValueAsync(ForceSetIndex As Integer, ForceParameter As AFTAPIParametersAPIParamPipeForcesOutput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Heat exchanger results use an output selector type distinct from the one taken by
    ''' AFTAPISetHeatExchangerValue and AFTAPIGetHeatExchangerInputValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetHeatExchangerOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetHeatExchangerOutputValueResponse")>
    Function AFTAPIGetHeatExchangerOutputValue(JunctionTag As Integer, HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerOutput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetHeatExchangerOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetHeatExchangerOutputValueResponse")>
    Function AFTAPIGetHeatExchangerOutputValueAsync(JunctionTag As Integer, HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerOutput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Pump results are read with AFTAPIParametersAPIParamJunctionPumpOutput. Pump inputs use the
    ''' separate input selector.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPumpOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPumpOutputValueResponse")>
    Function AFTAPIGetPumpOutputValue(JunctionTag As Integer, PumpParameter As AFTAPIParametersAPIParamJunctionPumpOutput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPumpOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPumpOutputValueResponse")>
    Function AFTAPIGetPumpOutputValueAsync(JunctionTag As Integer, PumpParameter As AFTAPIParametersAPIParamJunctionPumpOutput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Slurry results for a pipe have their own selector type, with the same tag, selector and
    ''' units shape as the other pipe output getters.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeSlurryOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeSlurryOutputValueResponse")>
    Function AFTAPIGetPipeSlurryOutputValue(PipeTag As Integer, SlurryParameter As AFTAPIParametersAPIParamPipeSlurryOutput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeSlurryOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeSlurryOutputValueResponse")>
    Function AFTAPIGetPipeSlurryOutputValueAsync(PipeTag As Integer, SlurryParameter As AFTAPIParametersAPIParamPipeSlurryOutput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Tank results use AFTAPIParametersAPIParamJunctionTankOutput. Reading tank inputs goes
    ''' through AFTAPIGetTankInputValue with the input selector.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetTankOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetTankOutputValueResponse")>
    Function AFTAPIGetTankOutputValue(JunctionTag As Integer, TankParameter As AFTAPIParametersAPIParamJunctionTankOutput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetTankOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetTankOutputValueResponse")>
    Function AFTAPIGetTankOutputValueAsync(JunctionTag As Integer, TankParameter As AFTAPIParametersAPIParamJunctionTankOutput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Valve results are read here. AFTAPIParametersAPIParamJunctionValveOutput is a different type
    ''' from the valve input selector used at the top of the interface.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetValveOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetValveOutputValueResponse")>
    Function AFTAPIGetValveOutputValue(JunctionTag As Integer, ValveParameter As AFTAPIParametersAPIParamJunctionValveOutput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetValveOutputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetValveOutputValueResponse")>
    Function AFTAPIGetValveOutputValueAsync(JunctionTag As Integer, ValveParameter As AFTAPIParametersAPIParamJunctionValveOutput, Units As String) As Task(Of String)

    '********--GET METHODS--********
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeInputValueResponse")>
    Function AFTAPIGetPipeInputValue(PipeTag As Integer, PipeParameter As AFTAPIParametersAPIParamPipeInput, Units As String) As String

    ''' <summary>
    ''' This is the awaitable form of the pipe input read. It shares
    ''' AFTAPIParametersAPIParamPipeInput with AFTAPISetPipeValue, so a value read here can be
    ''' written back with the same selector and units.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPipeInputValueResponse")>
    Function AFTAPIGetPipeInputValueAsync(PipeTag As Integer, PipeParameter As AFTAPIParametersAPIParamPipeInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Reads an input common to all junctions. It uses the same selector type as
    ''' AFTAPISetJunctionCommonValue, which makes the two a matched read and write pair.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetJunctionCommonInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetJunctionCommonInputValueResponse")>
    Function AFTAPIGetJunctionCommonInputValue(JunctionTag As Integer, JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetJunctionCommonInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetJunctionCommonInputValueResponse")>
    Function AFTAPIGetJunctionCommonInputValueAsync(JunctionTag As Integer, JunctionCommonParameter As AFTAPIParametersAPIParamJunctionCommonInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Air valve inputs are read with the selector that AFTAPISetAirValveValue also takes. The
    ''' getter omits UserValueString but otherwise keeps the setter's argument order.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAirValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAirValveInputValueResponse")>
    Function AFTAPIGetAirValveInputValue(JunctionTag As Integer, AirValveParameter As AFTAPIParametersAPIParamJunctionAirValveInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAirValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAirValveInputValueResponse")>
    Function AFTAPIGetAirValveInputValueAsync(JunctionTag As Integer, AirValveParameter As AFTAPIParametersAPIParamJunctionAirValveInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Area change inputs are read back in whatever unit Units names. The unit a value was written
    ''' in does not fix the unit it is read in.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAreaChangeInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAreaChangeInputValueResponse")>
    Function AFTAPIGetAreaChangeInputValue(JunctionTag As Integer, AreaChangeParameter As AFTAPIParametersAPIParamJunctionAreaChangeInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAreaChangeInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAreaChangeInputValueResponse")>
    Function AFTAPIGetAreaChangeInputValueAsync(JunctionTag As Integer, AreaChangeParameter As AFTAPIParametersAPIParamJunctionAreaChangeInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Assigned flow inputs are read here. This pairs with AFTAPISetAssignedFlowValue through a
    ''' shared selector type.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAssignedFlowInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAssignedFlowInputValueResponse")>
    Function AFTAPIGetAssignedFlowInputValue(JunctionTag As Integer, AssignedFlowParameter As AFTAPIParametersAPIParamJunctionAssignedFlowInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAssignedFlowInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAssignedFlowInputValueResponse")>
    Function AFTAPIGetAssignedFlowInputValueAsync(JunctionTag As Integer, AssignedFlowParameter As AFTAPIParametersAPIParamJunctionAssignedFlowInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Assigned pressure inputs are read here. This pairs with AFTAPISetAssignedPressureValue
    ''' through a shared selector type.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAssignedPressureInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAssignedPressureInputValueResponse")>
    Function AFTAPIGetAssignedPressureInputValue(JunctionTag As Integer, AssignedPressureParameter As AFTAPIParametersAPIParamJunctionAssignedPressureInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetAssignedPressureInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetAssignedPressureInputValueResponse")>
    Function AFTAPIGetAssignedPressureInputValueAsync(JunctionTag As Integer, AssignedPressureParameter As AFTAPIParametersAPIParamJunctionAssignedPressureInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Branch inputs are read by junction tag alone. The connected pipes are listed separately
    ''' through AFTAPIGetPipeTagsForJunction.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetBranchInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetBranchInputValueResponse")>
    Function AFTAPIGetBranchInputValue(JunctionTag As Integer, BranchParameter As AFTAPIParametersAPIParamJunctionBranchInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetBranchInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetBranchInputValueResponse")>
    Function AFTAPIGetBranchInputValueAsync(JunctionTag As Integer, BranchParameter As AFTAPIParametersAPIParamJunctionBranchInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Check valve inputs are read here, using the check valve selector rather than the general
    ''' valve selector.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetCheckValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetCheckValveInputValueResponse")>
    Function AFTAPIGetCheckValveInputValue(JunctionTag As Integer, CheckValveParameter As AFTAPIParametersAPIParamJunctionCheckValveInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetCheckValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetCheckValveInputValueResponse")>
    Function AFTAPIGetCheckValveInputValueAsync(JunctionTag As Integer, CheckValveParameter As AFTAPIParametersAPIParamJunctionCheckValveInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Control valve inputs are read here, and this pairs with AFTAPISetControlValveValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetControlValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetControlValveInputValueResponse")>
    Function AFTAPIGetControlValveInputValue(JunctionTag As Integer, ControlValveParameter As AFTAPIParametersAPIParamJunctionControlValveInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetControlValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetControlValveInputValueResponse")>
    Function AFTAPIGetControlValveInputValueAsync(JunctionTag As Integer, ControlValveParameter As AFTAPIParametersAPIParamJunctionControlValveInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Elbow inputs follow the same tag, selector and units shape as every junction input getter.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetElbowInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetElbowInputValueResponse")>
    Function AFTAPIGetElbowInputValue(JunctionTag As Integer, ElbowParameter As AFTAPIParametersAPIParamJunctionElbowInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetElbowInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetElbowInputValueResponse")>
    Function AFTAPIGetElbowInputValueAsync(JunctionTag As Integer, ElbowParameter As AFTAPIParametersAPIParamJunctionElbowInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Gas accumulator inputs are read here, using a selector separate from the liquid accumulator
    ''' one.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetGasAccumulatorInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetGasAccumulatorInputValueResponse")>
    Function AFTAPIGetGasAccumulatorInputValue(JunctionTag As Integer, GasAccumulatorParameter As AFTAPIParametersAPIParamJunctionGasAccumulatorInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetGasAccumulatorInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetGasAccumulatorInputValueResponse")>
    Function AFTAPIGetGasAccumulatorInputValueAsync(JunctionTag As Integer, GasAccumulatorParameter As AFTAPIParametersAPIParamJunctionGasAccumulatorInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' General component inputs are read here, and this pairs with AFTAPISetGeneralComponentValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetGeneralComponentInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetGeneralComponentInputValueResponse")>
    Function AFTAPIGetGeneralComponentInputValue(JunctionTag As Integer, GeneralComponentParameter As AFTAPIParametersAPIParamJunctionGeneralComponentInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetGeneralComponentInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetGeneralComponentInputValueResponse")>
    Function AFTAPIGetGeneralComponentInputValueAsync(JunctionTag As Integer, GeneralComponentParameter As AFTAPIParametersAPIParamJunctionGeneralComponentInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Heat exchanger inputs are read here. Results for the same junction come through
    ''' AFTAPIGetHeatExchangerOutputValue with a different selector type.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetHeatExchangerInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetHeatExchangerInputValueResponse")>
    Function AFTAPIGetHeatExchangerInputValue(JunctionTag As Integer, HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetHeatExchangerInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetHeatExchangerInputValueResponse")>
    Function AFTAPIGetHeatExchangerInputValueAsync(JunctionTag As Integer, HeatExchangerParameter As AFTAPIParametersAPIParamJunctionHeatExchangerInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Liquid accumulator inputs are read here, and this pairs with
    ''' AFTAPISetLiquidAccumulatorValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetLiquidAccumulatorInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetLiquidAccumulatorInputValueResponse")>
    Function AFTAPIGetLiquidAccumulatorInputValue(JunctionTag As Integer, LiquidAccumulatorParameter As AFTAPIParametersAPIParamJunctionLiquidAccumulatorInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetLiquidAccumulatorInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetLiquidAccumulatorInputValueResponse")>
    Function AFTAPIGetLiquidAccumulatorInputValueAsync(JunctionTag As Integer, LiquidAccumulatorParameter As AFTAPIParametersAPIParamJunctionLiquidAccumulatorInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Orifice inputs are read here, and this pairs with AFTAPISetOrificeValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetOrificeInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetOrificeInputValueResponse")>
    Function AFTAPIGetOrificeInputValue(JunctionTag As Integer, OrificeParameter As AFTAPIParametersAPIParamJunctionOrificeInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetOrificeInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetOrificeInputValueResponse")>
    Function AFTAPIGetOrificeInputValueAsync(JunctionTag As Integer, OrificeParameter As AFTAPIParametersAPIParamJunctionOrificeInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Pump inputs are read with AFTAPIParametersAPIParamJunctionPumpInput. Pump results use the
    ''' separate AFTAPIParametersAPIParamJunctionPumpOutput through AFTAPIGetPumpOutputValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPumpInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPumpInputValueResponse")>
    Function AFTAPIGetPumpInputValue(JunctionTag As Integer, PumpParameter As AFTAPIParametersAPIParamJunctionPumpInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetPumpInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetPumpInputValueResponse")>
    Function AFTAPIGetPumpInputValueAsync(JunctionTag As Integer, PumpParameter As AFTAPIParametersAPIParamJunctionPumpInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Relief valve inputs are read here, and this pairs with AFTAPISetReliefValveValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetReliefValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetReliefValveInputValueResponse")>
    Function AFTAPIGetReliefValveInputValue(JunctionTag As Integer, ReliefValveParameter As AFTAPIParametersAPIParamJunctionReliefValveInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetReliefValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetReliefValveInputValueResponse")>
    Function AFTAPIGetReliefValveInputValueAsync(JunctionTag As Integer, ReliefValveParameter As AFTAPIParametersAPIParamJunctionReliefValveInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Screen inputs are read here, and this pairs with AFTAPISetScreenValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetScreenInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetScreenInputValueResponse")>
    Function AFTAPIGetScreenInputValue(JunctionTag As Integer, ScreenParameter As AFTAPIParametersAPIParamJunctionScreenInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetScreenInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetScreenInputValueResponse")>
    Function AFTAPIGetScreenInputValueAsync(JunctionTag As Integer, ScreenParameter As AFTAPIParametersAPIParamJunctionScreenInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Spray inputs are read here, and this pairs with AFTAPISetSprayValue.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetSprayInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetSprayInputValueResponse")>
    Function AFTAPIGetSprayInputValue(JunctionTag As Integer, SprayParameter As AFTAPIParametersAPIParamJunctionSprayInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetSprayInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetSprayInputValueResponse")>
    Function AFTAPIGetSprayInputValueAsync(JunctionTag As Integer, SprayParameter As AFTAPIParametersAPIParamJunctionSprayInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Surge tank inputs are read here, using a selector separate from the plain tank one.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetSurgeTankInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetSurgeTankInputValueResponse")>
    Function AFTAPIGetSurgeTankInputValue(JunctionTag As Integer, SurgeTankParameter As AFTAPIParametersAPIParamJunctionSurgeTankInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetSurgeTankInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetSurgeTankInputValueResponse")>
    Function AFTAPIGetSurgeTankInputValueAsync(JunctionTag As Integer, SurgeTankParameter As AFTAPIParametersAPIParamJunctionSurgeTankInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Tank inputs are read here. Tank results come through AFTAPIGetTankOutputValue with the
    ''' output selector type.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetTankInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetTankInputValueResponse")>
    Function AFTAPIGetTankInputValue(JunctionTag As Integer, TankParameter As AFTAPIParametersAPIParamJunctionTankInput, Units As String) As String

    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetTankInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetTankInputValueResponse")>
    Function AFTAPIGetTankInputValueAsync(JunctionTag As Integer, TankParameter As AFTAPIParametersAPIParamJunctionTankInput, Units As String) As Task(Of String)

    ''' <summary>
    ''' Three-way valve inputs are read here, and this pairs with AFTAPISetThreeWayValveValue. It is
    ''' the last input getter in the contract.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetThreeWayValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetThreeWayValveInputValueResponse")>
    Function AFTAPIGetThreeWayValveInputValue(JunctionTag As Integer, ThreeWayValveParameter As AFTAPIParametersAPIParamJunctionThreeWayValveInput, Units As String) As String

    ''' <summary>
    ''' Like every async member here, it keeps its synchronous twin's Action and ReplyAction. If the
    ''' two ever disagree, they no longer describe one operation.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IAFTAPI/AFTAPIGetThreeWayValveInputValue", ReplyAction:="http://tempuri.org/IAFTAPI/AFTAPIGetThreeWayValveInputValueResponse")>
    Function AFTAPIGetThreeWayValveInputValueAsync(JunctionTag As Integer, ThreeWayValveParameter As AFTAPIParametersAPIParamJunctionThreeWayValveInput, Units As String) As Task(Of String)

End Interface
End Namespace
