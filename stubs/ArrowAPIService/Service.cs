// Stand-in for the second program's API service: a one-heat-exchanger model of that program (pipe
// P1 into heat exchanger J1, pipe P2 out of it) that answers the thermal link's calls in the
// program's XML replies and solves the exchanger by the effectiveness-NTU method (counter flow).
// Values are held and answered in one unit set (lbm/sec, deg. R, Btu/lbm-R, Btu/s, Btu/s-ft2-R,
// feet); a request for another unit answers ERR.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.ServiceModel;
using System.Xml.Linq;

namespace ArrowAPIService
{
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Single)]
    public class ArrowModel : IAFTAPI
    {
        const int Exchanger = 1, InletPipe = 1, OutletPipe = 2;
        static readonly Dictionary<HeatExchangerInput, string> InputUnits = new Dictionary<HeatExchangerInput, string> {
            { HeatExchangerInput.HeatRate, "Btu/s" }, { HeatExchangerInput.SecFlow, "lbm/sec" }, { HeatExchangerInput.SecTemp, "deg. R" },
            { HeatExchangerInput.SecSpecHeat, "Btu/lbm-R" }, { HeatExchangerInput.OverallHTCoef, "Btu/s-ft2-R" }, { HeatExchangerInput.HTArea, "feet2" },
            { HeatExchangerInput.SecConvectCoef, "Btu/s-ft2-R" }, { HeatExchangerInput.ReferenceConvectionCoefficient, "Btu/s-ft2-R" },
            { HeatExchangerInput.ReferenceMassFlow, "lbm/sec" }, { HeatExchangerInput.ReferenceDynamicViscosity, "lbm/ft-sec" } };

        // The exchanger's input, its primary stream (the flow in P1) and the last run's results.
        public readonly Dictionary<HeatExchangerInput, string> Input = new Dictionary<HeatExchangerInput, string> {
            { HeatExchangerInput.ThermalModel, "1" }, { HeatExchangerInput.OverallUCalculationMode, "0" }, { HeatExchangerInput.HeatRate, "0" },
            { HeatExchangerInput.SecFlow, "5" }, { HeatExchangerInput.SecTemp, "660" }, { HeatExchangerInput.SecSpecHeat, "1" },
            { HeatExchangerInput.OverallHTCoef, "0.05" }, { HeatExchangerInput.HTArea, "20" }, { HeatExchangerInput.SecConvectCoef, "0.05" },
            { HeatExchangerInput.ReferenceConvectionCoefficient, "0.05" }, { HeatExchangerInput.ReferenceMassFlow, "5" },
            { HeatExchangerInput.ReferenceDynamicViscosity, "0.0006" }, { HeatExchangerInput.ReynoldRatioExponent, "0.8" } };
        public double PrimaryFlow = 10, PrimaryInletTemp = 530, PrimarySpecHeat = 1, Viscosity = 0.0006, Diameter = 0.5;
        double HeatRateIn, OutletTemp;
        bool Solved, Locked, Paused;
        public readonly List<string> Messages = new List<string>();

        public bool AFTAPIFormIsOpen() { return false; }

        public bool AFTAPIModelIsDefined()
        {
            foreach (var Value in Input.Values) if (Number(Value) < 0) return false;
            return PrimaryFlow > 0 && PrimarySpecHeat > 0 && Diameter > 0;
        }

        public string AFTAPIGetAllObjects()
        {
            return new XElement("objects",
                new XElement("junction", new XElement("number", Exchanger), new XElement("name", "Heat Exchanger"), new XElement("type", "HEAT_EXCH")),
                new XElement("pipe", new XElement("number", InletPipe), new XElement("name", "Pipe 1")),
                new XElement("pipe", new XElement("number", OutletPipe), new XElement("name", "Pipe 2"))).ToString();
        }

        public string AFTAPIGetHeatExchangerInputValue(int JunctionTag, HeatExchangerInput HeatExchangerParameter, string Units)
        {
            if (JunctionTag != Exchanger) return Reply("Get", HeatExchangerParameter.ToString(), null, Units);
            return Reply("Get", HeatExchangerParameter.ToString(), Input[HeatExchangerParameter], UnitsOf(HeatExchangerParameter, Units));
        }

        public string AFTAPISetHeatExchangerValue(int JunctionTag, HeatExchangerInput HeatExchangerParameter, string UserValueString, string Units)
        {
            double Value;
            string Own = UnitsOf(HeatExchangerParameter, Units);
            if (JunctionTag != Exchanger || Own == null || !double.TryParse(UserValueString, NumberStyles.Float, CultureInfo.InvariantCulture, out Value))
                return Reply("Set", HeatExchangerParameter.ToString(), null, Units);
            Input[HeatExchangerParameter] = UserValueString;
            Solved = false;
            return Reply("Set", HeatExchangerParameter.ToString(), UserValueString, Own);
        }

        public string AFTAPIGetHeatExchangerOutputValue(int JunctionTag, HeatExchangerOutput HeatExchangerParameter, string Units)
        {
            bool Known = JunctionTag == Exchanger && Solved && (Units == "" || Units == "Btu/s");
            return Reply("Get", HeatExchangerParameter.ToString(), Known ? Text(HeatRateIn) : null, "Btu/s");
        }

        // Direction 1 answers the pipe that leaves the exchanger, -1 the pipe that enters it.
        public string AFTAPIGetPipeTagsForJunction(int JunctionTag, int Direction)
        {
            string Pipe = JunctionTag != Exchanger ? null : Direction == 1 ? OutletPipe.ToString() : Direction == -1 ? InletPipe.ToString() : null;
            return Reply("Get", "PipeTag", Pipe, "");
        }

        public string AFTAPIGetPipeOutputValue(int PipeTag, PipeOutput PipeParameter, string Units)
        {
            string Value = null, Own = "";
            bool Inlet = PipeTag == InletPipe;
            if (Solved && (PipeTag == InletPipe || PipeTag == OutletPipe))
            {
                switch (PipeParameter)
                {
                    case PipeOutput.MassFlowRate: Value = Text(PrimaryFlow); Own = "lbm/sec"; break;
                    case PipeOutput.TemperatureStagnationInlet: Value = Text(Inlet ? PrimaryInletTemp : OutletTemp); Own = "deg. R"; break;
                    case PipeOutput.TemperatureStagnationOutlet: Value = Text(Inlet ? PrimaryInletTemp : OutletTemp); Own = "deg. R"; break;
                    case PipeOutput.SpecificHeatInlet:
                    case PipeOutput.SpecificHeatOutlet: Value = Text(PrimarySpecHeat); Own = "Btu/lbm-R"; break;
                    case PipeOutput.ReynoldsNumberInlet:
                    case PipeOutput.ReynoldsNumberOutlet: Value = Text(4 * PrimaryFlow / (Math.PI * Diameter * Viscosity)); break;
                    case PipeOutput.DiameterHydraulic: Value = Text(Diameter); Own = "feet"; break;
                }
            }
            if (Units != "" && Units != Own) Value = null;
            return Reply("Get", PipeParameter.ToString(), Value, Own);
        }

        public string AFTAPILockModel() { Locked = true; return Reply("Lock", "Locked", Locked.ToString(), ""); }
        public string AFTAPIUnlockModel() { Locked = false; return Reply("Lock", "Locked", Locked.ToString(), ""); }

        // Heat into the primary stream from the secondary one: Q = eff * Cmin * (Tsec - Tin).
        public ActionError AFTAPIStartRun(bool SilentRun)
        {
            if (!AFTAPIModelIsDefined() || Paused) return ActionError.Failed;
            double Primary = PrimaryFlow * PrimarySpecHeat;
            double Secondary = Number(Input[HeatExchangerInput.SecFlow]) * Number(Input[HeatExchangerInput.SecSpecHeat]);
            double UA = Number(Input[HeatExchangerInput.OverallHTCoef]) * Number(Input[HeatExchangerInput.HTArea]);
            if (Secondary <= 0) return ActionError.Failed;
            double Cmin = Math.Min(Primary, Secondary), Ratio = Cmin / Math.Max(Primary, Secondary), NTU = UA / Cmin;
            double Effectiveness = Math.Abs(1 - Ratio) < 1e-9 ? NTU / (1 + NTU)
                : (1 - Math.Exp(-NTU * (1 - Ratio))) / (1 - Ratio * Math.Exp(-NTU * (1 - Ratio)));
            HeatRateIn = Effectiveness * Cmin * (Number(Input[HeatExchangerInput.SecTemp]) - PrimaryInletTemp);
            OutletTemp = PrimaryInletTemp + HeatRateIn / Primary;
            Solved = true;
            return ActionError.NoError;
        }

        public ActionError AFTAPIPauseRun() { Paused = true; return ActionError.NoError; }
        public ActionError AFTAPIUnpauseRun() { Paused = false; return ActionError.NoError; }
        public ActionError AFTAPICancelRun() { Paused = false; Solved = false; return ActionError.NoError; }

        public string AFTAPICreateInformationMessage(string message)
        {
            Messages.Add(message);
            Console.WriteLine("message: " + message);
            return Reply("Message", "Information", message, "");
        }

        static string UnitsOf(HeatExchangerInput Parameter, string Units)
        {
            string Own;
            if (!InputUnits.TryGetValue(Parameter, out Own)) Own = "";
            return Units == "" || Units == Own ? Own : null;
        }

        // <AFTAPI><Get|Set|...><Parameter><name/><value/><units/></Parameter></...></AFTAPI>; value ERR when it can't be answered.
        static string Reply(string Action, string Name, string Value, string Units)
        {
            return new XElement("AFTAPI", new XElement(Action, new XElement("Parameter",
                new XElement("name", Name), new XElement("value", Value ?? "ERR"), new XElement("units", Units ?? "")))).ToString();
        }

        static double Number(string Value) { return double.Parse(Value, CultureInfo.InvariantCulture); }
        static string Text(double Value) { return Value.ToString("R", CultureInfo.InvariantCulture); }
    }
}
