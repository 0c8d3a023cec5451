// Stand-in for the second program's API service: the operations of its IAFTAPI contract that the
// thermal link calls (003_CodeBase/src/HeatExchangerLinkManager_Cls.vb, ThermalLinkProgress_Form.vb),
// with the wire names of the client in 003_CodeBase/src/ArrowAPI, and only the enum members it sends.
using System.Runtime.Serialization;
using System.ServiceModel;

namespace ArrowAPIService
{
    [ServiceContract(Name = "IAFTAPI", Namespace = "http://tempuri.org/")]
    public interface IAFTAPI
    {
        [OperationContract] bool AFTAPIFormIsOpen();
        [OperationContract] bool AFTAPIModelIsDefined();
        [OperationContract] string AFTAPIGetAllObjects();
        [OperationContract] string AFTAPIGetHeatExchangerInputValue(int JunctionTag, HeatExchangerInput HeatExchangerParameter, string Units);
        [OperationContract] string AFTAPISetHeatExchangerValue(int JunctionTag, HeatExchangerInput HeatExchangerParameter, string UserValueString, string Units);
        [OperationContract] string AFTAPIGetHeatExchangerOutputValue(int JunctionTag, HeatExchangerOutput HeatExchangerParameter, string Units);
        [OperationContract] string AFTAPIGetPipeTagsForJunction(int JunctionTag, int Direction);
        [OperationContract] string AFTAPIGetPipeOutputValue(int PipeTag, PipeOutput PipeParameter, string Units);
        [OperationContract] string AFTAPILockModel();
        [OperationContract] string AFTAPIUnlockModel();
        [OperationContract] ActionError AFTAPIStartRun(bool SilentRun);
        [OperationContract] ActionError AFTAPIPauseRun();
        [OperationContract] ActionError AFTAPIUnpauseRun();
        [OperationContract] ActionError AFTAPICancelRun();
        [OperationContract] string AFTAPICreateInformationMessage(string message);
    }

    [DataContract(Name = "AFTAPIParameters.APIParamJunctionHeatExchangerInput", Namespace = Wire.Ns)]
    public enum HeatExchangerInput
    {
        [EnumMember] HeatRate, [EnumMember] SecFlow, [EnumMember] SecTemp, [EnumMember] SecSpecHeat,
        [EnumMember] OverallHTCoef, [EnumMember] HTArea, [EnumMember] ThermalModel, [EnumMember] SecConvectCoef,
        [EnumMember] OverallUCalculationMode, [EnumMember] ReferenceConvectionCoefficient, [EnumMember] ReferenceMassFlow,
        [EnumMember] ReferenceDynamicViscosity, [EnumMember] ReynoldRatioExponent
    }

    [DataContract(Name = "AFTAPIParameters.APIParamJunctionHeatExchangerOutput", Namespace = Wire.Ns)]
    public enum HeatExchangerOutput { [EnumMember] HeatRateIn }

    [DataContract(Name = "AFTAPIParameters.APIParamPipeOutput", Namespace = Wire.Ns)]
    public enum PipeOutput
    {
        [EnumMember] MassFlowRate, [EnumMember] TemperatureStagnationInlet, [EnumMember] TemperatureStagnationOutlet,
        [EnumMember] SpecificHeatInlet, [EnumMember] SpecificHeatOutlet, [EnumMember] ReynoldsNumberInlet,
        [EnumMember] ReynoldsNumberOutlet, [EnumMember] DiameterHydraulic
    }

    [DataContract(Name = "AFTAPI.ActionErrorEnum", Namespace = Wire.Ns)]
    public enum ActionError { [EnumMember] NoError = 0, [EnumMember] Failed = -2 }

    static class Wire { public const string Ns = "http://schemas.datacontract.org/2004/07/CodeBase"; }
}
