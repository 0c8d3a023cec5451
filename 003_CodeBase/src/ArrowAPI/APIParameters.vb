' Defines the enumerations that name input and output parameters for several kinds of junction,
' plus one common input set and one common output set. These enumerations serve as parameter
' selectors that are serialized by contract. The types have no behavior. Each one is a closed list
' of names that DataContractSerializer writes under the contract name in its DataContract
' attribute. No EnumMember sets a Value, so the wire form of a member is its own name. Renaming or
' removing a member therefore changes the contract. Reordering members only changes the integers
' seen by code that casts or stores them.
Imports System.CodeDom.Compiler
Imports System.Runtime.Serialization

Namespace ArrowAPI
''' <summary>
''' Members take implicit values from 0 in declaration order, so SurfPressure is 0 and Area is 5. An
''' integer outside 0 to 5 can be cast into this type, but it has no EnumMember, so serializing it
''' raises an error instead of writing a name.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionTankInput")>
Public Enum AFTAPIParametersAPIParamJunctionTankInput
    <EnumMember> SurfPressure
    <EnumMember> Temperature
    <EnumMember> LiqSurfElev
    <EnumMember> LiqSurfType
    <EnumMember> BottomElev
    <EnumMember> Area
End Enum

''' <summary>
''' Input and output are separate contracts, so one name can appear in both with unrelated integers.
''' Temperature is 1 in the tank input enum, but 12 here, counting Name as 0. Code must never
''' convert between the two enums by integer.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionTankOutput")>
Public Enum AFTAPIParametersAPIParamJunctionTankOutput
    <EnumMember> Name
    <EnumMember> Type
    <EnumMember> LiqHeight
    <EnumMember> SurfaceElev
    <EnumMember> SurfacePressure
    <EnumMember> GasVolume
    <EnumMember> LiquidVolume
    <EnumMember> LiquidMass
    <EnumMember> NetVolumeFlow
    <EnumMember> NetMassFlow
    <EnumMember> VolumeFlowAcc
    <EnumMember> MassFlowAcc
    <EnumMember> Temperature
    <EnumMember> GasMass
    <EnumMember> Volume
    <EnumMember> ThermalProcess
End Enum


''' <summary>
''' Values run from Speed at 0 to PolyConst at 14. Each member name is the exact text exchanged
''' under this contract, so it must match the peer's contract character for character, spelling
''' included.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionPumpInput")>
Public Enum AFTAPIParametersAPIParamJunctionPumpInput
    <EnumMember> Speed
    <EnumMember> Flow
    <EnumMember> ControlPoint
    <EnumMember> SpeedRPM
    <EnumMember> ChkVlvVelToClose
    <EnumMember> ChkVlvDeltaHeadReopen
    <EnumMember> SubmergedSuctionPress
    <EnumMember> ImpellerRatioPct
    <EnumMember> PDNumHeads
    <EnumMember> PDOperatingSpeed
    <EnumMember> NominalEff
    <EnumMember> SurfacePressureHGL
    <EnumMember> LiquidDepth
    <EnumMember> SuctionTeperature
    <EnumMember> PolyConst
End Enum

''' <summary>
''' This is the only enum in the file with a pinned start. VolumeFlow = 1 shifts every later member
''' up by one, so MassFlow is 2, Speed is 6 and CorrectedMassFlow is 55. Zero, the default of an
''' unassigned field of this type, is not a member, so serializing that default fails instead of
''' writing a name.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionPumpOutput")>
Public Enum AFTAPIParametersAPIParamJunctionPumpOutput
    ''' <summary>
    ''' Because of this start, a name shared with the pump input enum has a different integer in
    ''' each. For example, Speed is 6 here but 0 there.
    ''' </summary>
    <EnumMember> VolumeFlow = 1
    <EnumMember> MassFlow
    <EnumMember> DP
    <EnumMember> DH
    <EnumMember> OverallEff
    <EnumMember> Speed
    <EnumMember> OverallPower
    <EnumMember> BEP
    <EnumMember> PctBEP
    <EnumMember> NPSHA
    <EnumMember> NPSHR
    <EnumMember> CH
    <EnumMember> CQ
    <EnumMember> CE
    <EnumMember> Name
    <EnumMember> IdealPower
    <EnumMember> ShaftPower
    <EnumMember> MotorPower
    <EnumMember> PumpEff
    <EnumMember> MotorEff
    <EnumMember> VFDEff
    <EnumMember> VolumeFlowAcc
    <EnumMember> MassFlowAcc
    <EnumMember> OverallPowerAcc
    <EnumMember> IdealPowerAcc
    <EnumMember> ShaftPowerAcc
    <EnumMember> MotorPowerAcc
    <EnumMember> NPSHMarginAbsolute
    <EnumMember> NumPumps
    <EnumMember> ImpellerInfo
    <EnumMember> Model
    <EnumMember> DPo
    <EnumMember> CompRatio
    <EnumMember> BEPMass
    <EnumMember> Poly
    <EnumMember> EnergyCost
    <EnumMember> NPSHMarginRatio
    <EnumMember> RFr
    <EnumMember> RFq
    <EnumMember> RFd
    <EnumMember> RFt
    <EnumMember> PStaticIn
    <EnumMember> PStaticOut
    <EnumMember> PStagIn
    <EnumMember> PStagOut
    <EnumMember> SteadyCurveType
    <EnumMember> PDAccHead
    <EnumMember> AORLower
    <EnumMember> AORUpper
    <EnumMember> PORLower
    <EnumMember> PORUpper
    <EnumMember> RhoInlet
    <EnumMember> SpeedRPM
    <EnumMember> CorrectedSpeed
    <EnumMember> CorrectedMassFlow
End Enum


''' <summary>
''' Values run from LossValue at 0 to CdA at 14. Xt and CdA also appear in the relief valve and
''' valve inputs, but each enum numbers its own members: Xt is 13 here, 3 in the relief valve input
''' and 5 in the valve input.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionCheckValveInput")>
Public Enum AFTAPIParametersAPIParamJunctionCheckValveInput
    <EnumMember> LossValue
    <EnumMember> FBArea
    <EnumMember> FBSpringConst
    <EnumMember> FBSwingDistanceToCG
    <EnumMember> FBSwingInertia
    <EnumMember> FBSwingSpringTorque
    <EnumMember> FBTransMaxLength
    <EnumMember> FBTransSpringForce
    <EnumMember> FBWeight
    <EnumMember> EstVelDecelerationInterval
    <EnumMember> CustomVelForwardCloseVelocity
    <EnumMember> EstVelMinVelocityToOpen
    <EnumMember> CustomVelPressureToOpen
    <EnumMember> Xt
    <EnumMember> CdA
End Enum


''' <summary>
''' Name is 5 here. The name-like member of the common output enum, NameOfJunction, is a different
''' contract member with value 33, so the two cannot be matched by name or by number.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionCommonInput")>
Public Enum AFTAPIParametersAPIParamJunctionCommonInput
    <EnumMember> ElevIn
    <EnumMember> ElevOut
    <EnumMember> DesignFct
    <EnumMember> SpecialCond
    <EnumMember> OptLevel
    <EnumMember> Name
    <EnumMember> InitialGuessPressure
    <EnumMember> InitialGuessTemperature
End Enum

''' <summary>
''' This is the largest set, running from PressureStaticInlet at 0 to ExpansibilityFactor at 56.
''' Appending a member after ExpansibilityFactor keeps every existing integer. Inserting one earlier
''' shifts all later values, though the serialized names stay the same.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionCommonOutput")>
Public Enum AFTAPIParametersAPIParamJunctionCommonOutput
    <EnumMember> PressureStaticInlet
    <EnumMember> PressureStaticOutlet
    <EnumMember> PressureStagnationInlet
    <EnumMember> PressureStagnationOutlet
    <EnumMember> PressureLossStaticTotal
    <EnumMember> PressureLossStagnationTotal
    <EnumMember> GradelineHydraulicInlet
    <EnumMember> GradelineHydraulicOutlet
    <EnumMember> GradelineEnergyInlet
    <EnumMember> GradelineEnergyOutlet
    <EnumMember> HeadLossAcrossJunction
    <EnumMember> TemperatureStaticInlet
    <EnumMember> TemperatureStaticOutlet
    <EnumMember> TemperatureStagnationInlet
    <EnumMember> TemperatureStagnationOutlet
    <EnumMember> TemperatureLossStagnation
    <EnumMember> EnthalpyStaticInlet
    <EnumMember> EnthalpyStaticOutlet
    <EnumMember> EnthalpyStagnationInlet
    <EnumMember> EnthalpyStagnationOutlet
    <EnumMember> EnthalpyLossStagnation
    <EnumMember> MassFlowRateNetAtJunction
    <EnumMember> VolFlowRateNetAtJunction
    <EnumMember> MassFlowRateThroughJunction
    <EnumMember> VolFlowRateThroughJunction
    <EnumMember> CompositionMassFraction
    <EnumMember> CompositionMoleFraction
    <EnumMember> SonicFlowArea
    <EnumMember> HeatRateNetIntoSystem
    <EnumMember> ElevationInlet
    <EnumMember> TypeOfJunction
    <EnumMember> LossFactorK
    <EnumMember> PipesConnected
    <EnumMember> NameOfJunction
    <EnumMember> StatusOfJunction
    <EnumMember> JctCostValueTotal
    <EnumMember> PressureStaticRestriction
    <EnumMember> TemperatureStaticRestriction
    <EnumMember> EnthalpyStaticRestriction
    <EnumMember> DensityStaticRestriction
    <EnumMember> VelocityAtRestriction
    <EnumMember> MachNumberAtRestriction
    <EnumMember> ElevationOutlet
    <EnumMember> PressureLossFriction
    <EnumMember> PressureLossGravity
    <EnumMember> DesignFactor
    <EnumMember> MassFlowNetAtJunctionAccumulated
    <EnumMember> VolFlowNetAtJunctionAccumulated
    <EnumMember> MassFlowThruJunctionAccumulated
    <EnumMember> VolFlowThruJunctionAccumulated
    <EnumMember> PressureAmbientInlet
    <EnumMember> PressureAmbientOutlet
    <EnumMember> EquivalentLength
    <EnumMember> LaminarAndNonnewtonianCorrectionStrength
    <EnumMember> LaminarAndNonnewtonianCorrectionState
    <EnumMember> SoundPowerLevel
    <EnumMember> ExpansibilityFactor
End Enum


''' <summary>
''' Values run from InitialGasVolume at 0 to TankPrechargeTemperature at 10. PolyConst is 1 here,
''' but 14 in the pump input enum, which again shows that integers are local to each enum.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionGasAccumulatorInput")>
Public Enum AFTAPIParametersAPIParamJunctionGasAccumulatorInput
    <EnumMember> InitialGasVolume
    <EnumMember> PolyConst
    <EnumMember> TankVolume
    <EnumMember> TankHeight
    <EnumMember> TankLength
    <EnumMember> TankDiameter
    <EnumMember> TankMaxGasVolume
    <EnumMember> TankMinGasVolume
    <EnumMember> TankPrechargePressure
    <EnumMember> TankPrechargeVolume
    <EnumMember> TankPrechargeTemperature
End Enum

''' <summary>
''' Values run from LossValue at 0 to ReynoldRatioExponent at 17. As in the other input enums,
''' LossValue sits first, at 0.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionHeatExchangerInput")>
Public Enum AFTAPIParametersAPIParamJunctionHeatExchangerInput
    <EnumMember> LossValue
    <EnumMember> HeatRate
    <EnumMember> ControlTemp
    <EnumMember> SecFlow
    <EnumMember> SecTemp
    <EnumMember> SecSpecHeat
    <EnumMember> OverallHTCoef
    <EnumMember> HTArea
    <EnumMember> DesignFctHT
    <EnumMember> ThermalModel
    <EnumMember> SecConvectCoef
    <EnumMember> OverallUCalculationMode
    <EnumMember> ConductionCoefficient
    <EnumMember> EffectiveConductiveLength
    <EnumMember> ReferenceConvectionCoefficient
    <EnumMember> ReferenceMassFlow
    <EnumMember> ReferenceDynamicViscosity
    <EnumMember> ReynoldRatioExponent
End Enum

''' <summary>
''' Some members differ only by letter case, such as TOut at 5 and ToOut at 20. Others differ by a
''' single letter, such as DToLoss at 4 and DTLoss at 19, or DP at 2 and DPo at 18. Contract names
''' are matched with case sensitivity, so each of these is a separate member on the wire and must be
''' kept distinct.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionHeatExchangerOutput")>
Public Enum AFTAPIParametersAPIParamJunctionHeatExchangerOutput
    <EnumMember> VolumeFlow
    <EnumMember> MassFlow
    <EnumMember> DP
    <EnumMember> DH
    <EnumMember> DToLoss
    <EnumMember> TOut
    <EnumMember> HeatRateIn
    <EnumMember> Name
    <EnumMember> TubeVel
    <EnumMember> SecondFluidOutTemp
    <EnumMember> VolumeFlowAcc
    <EnumMember> MassFlowAcc
    <EnumMember> EnergyAcc
    <EnumMember> TIn
    <EnumMember> SecondFluidInTemp
    <EnumMember> ThermalLink
    <EnumMember> LMTD
    <EnumMember> Type
    <EnumMember> DPo
    <EnumMember> DTLoss
    <EnumMember> ToOut
    <EnumMember> ToIn
    <EnumMember> OverallU
    <EnumMember> PrimaryConvectionCoeff
    <EnumMember> SecondaryConvectionCoeff
End Enum

''' <summary>
''' Values run from LossValue at 0 to CdA at 4. BackPressure and BackTemperature here are spelled
''' out in full, unlike the shorter names in the valve input enum.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionOrificeInput")>
Public Enum AFTAPIParametersAPIParamJunctionOrificeInput
    <EnumMember> LossValue
    <EnumMember> BackPressure
    <EnumMember> BackTemperature
    <EnumMember> AreaOrDiameter
    <EnumMember> CdA
End Enum


''' <summary>
''' Values run from LossValue at 0 to ExitTemperature at 9. BackPressure is 2, matching neither the
''' orifice input, where it is 1, nor any member of the valve input.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionReliefValveInput")>
Public Enum AFTAPIParametersAPIParamJunctionReliefValveInput
    <EnumMember> LossValue
    <EnumMember> SetPressure
    <EnumMember> BackPressure
    <EnumMember> Xt
    <EnumMember> CdA
    <EnumMember> BlowdownPressure
    <EnumMember> OverPressure
    <EnumMember> RemoteHighPressure
    <EnumMember> RemoteLowPressure
    <EnumMember> ExitTemperature
End Enum


''' <summary>
''' Values run from LossValue at 0 to LossType at 8. ExitTemperature is 4 here, while the relief
''' valve input gives it 9.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionSprayInput")>
Public Enum AFTAPIParametersAPIParamJunctionSprayInput
    <EnumMember> LossValue
    <EnumMember> FlowArea
    <EnumMember> NumHoles
    <EnumMember> ExitPressure
    <EnumMember> ExitTemperature
    <EnumMember> CdA
    <EnumMember> Geometry
    <EnumMember> ExitType
    <EnumMember> LossType
End Enum


''' <summary>
''' Values run from LossValue at 0 to CdA at 6. BackPres and BackTemp are different wire names from
''' the orifice input's BackPressure and BackTemperature. Text written under one contract does not
''' deserialize into the other, even though the meanings look alike.
''' </summary>
<GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Namespace:="http://schemas.datacontract.org/2004/07/CodeBase", Name:="AFTAPIParameters.APIParamJunctionValveInput")>
Public Enum AFTAPIParametersAPIParamJunctionValveInput
    <EnumMember> LossValue
    <EnumMember> RestrictArea
    <EnumMember> OpenPercentage
    <EnumMember> BackPres
    <EnumMember> BackTemp
    <EnumMember> Xt
    <EnumMember> CdA
End Enum


End Namespace
