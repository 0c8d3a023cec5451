' Declares seven integer enums whose members identify pipe inputs, pipe outputs, pipe force and
' heat-transfer outputs, venturi and weir junction inputs, and valve junction outputs, each
' exposed through data contract serialization under one shared contract namespace. Each enum's
' DataContract Name is a dotted name that differs from its VB name, so peers see that contract
' name rather than the VB name. Every member carries EnumMember with no Value, so the serializer
' writes and reads the member's name, not its integer. Integers follow declaration order, starting
' at 1 for the force and heat-transfer enums and at 0 for the others. There are no methods, and
' none of the enums has Flags, so values are single choices that are never combined.
Namespace ArrowAPI
''' <summary>
''' ForceSetName is pinned to 1, so the sixteen members run from 1 to 16 and 0 names no member. A
''' field left at its default of 0 therefore has no EnumMember to map to, and the data contract
''' serializer rejects such a value when writing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"), System.Runtime.Serialization.DataContractAttribute(Name:="AFTAPIParameters.APIParamPipeForcesOutput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamPipeForcesOutput As Integer
    ''' <summary>
    ''' Only this member has an explicit value, and each later member is one more than the one above
    ''' it. Inserting a member in the middle shifts the integer of every member below it, while
    ''' their serialized names stay the same.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> ForceSetName = 1
    <System.Runtime.Serialization.EnumMember> MaxAbsForce
    ''' <summary>
    ''' Each of the three extreme-force members is directly followed by its time member, MaxAbsForce
    ''' 2 with MaxAbsForceTime 3 and MaxPositiveForce 4 with MaxPositiveForceTime 5. MinForce 8 with
    ''' MinForceTime 9 follows the same pattern, but AvgForce 10 and RMS 11 have no time partner.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> MaxAbsForceTime
    <System.Runtime.Serialization.EnumMember> MaxPositiveForce
    <System.Runtime.Serialization.EnumMember> MaxPositiveForceTime
    <System.Runtime.Serialization.EnumMember> MaxNegativeForce
    <System.Runtime.Serialization.EnumMember> MaxNegativeForceTime
    <System.Runtime.Serialization.EnumMember> MinForce
    <System.Runtime.Serialization.EnumMember> MinForceTime
    <System.Runtime.Serialization.EnumMember> AvgForce
    <System.Runtime.Serialization.EnumMember> RMS
    ''' <summary>
    ''' FromNode 12 and FromNodeStation 13 pair with ToNode 14 and ToNodeStation 15, so a To member
    ''' equals its From member plus two.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> FromNode
    <System.Runtime.Serialization.EnumMember> FromNodeStation
    <System.Runtime.Serialization.EnumMember> ToNode
    <System.Runtime.Serialization.EnumMember> ToNodeStation
    ''' <summary>
    ''' Last member at 16, reached as 1 plus fifteen steps. Adding a member after this one is the
    ''' only edit that leaves every existing integer unchanged.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> PeaktoPeak
End Enum
''' <summary>
''' Also starts at 1, with Name at 1 and ConductivityInsul3Outlet at 30, for thirty members.
''' Renaming this VB enum leaves the wire contract alone because the DataContract Name is fixed, but
''' renaming a member changes the text that is written and expected on the wire.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"), System.Runtime.Serialization.DataContractAttribute(Name:="AFTAPIParameters.APIParamPipeHeatTransferOutput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamPipeHeatTransferOutput As Integer
    <System.Runtime.Serialization.EnumMember> Name = 1
    ''' <summary>
    ''' The six inlet temperatures at 2 to 7 mirror the six outlet temperatures at 8 to 13 in the
    ''' same order. Within these two blocks, an outlet member equals its inlet member plus six, for
    ''' example TemperatureFluidInlet 2 and TemperatureFluidOutlet 8.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> TemperatureFluidInlet
    <System.Runtime.Serialization.EnumMember> TemperatureInWallInlet
    <System.Runtime.Serialization.EnumMember> TemperatureOutWallInlet
    <System.Runtime.Serialization.EnumMember> TemperatureInsul1Inlet
    <System.Runtime.Serialization.EnumMember> TemperatureInsul2Inlet
    <System.Runtime.Serialization.EnumMember> TemperatureInsul3Inlet
    <System.Runtime.Serialization.EnumMember> TemperatureFluidOutlet
    <System.Runtime.Serialization.EnumMember> TemperatureInWallOutlet
    <System.Runtime.Serialization.EnumMember> TemperatureOutWallOutlet
    <System.Runtime.Serialization.EnumMember> TemperatureInsul1Outlet
    <System.Runtime.Serialization.EnumMember> TemperatureInsul2Outlet
    <System.Runtime.Serialization.EnumMember> TemperatureInsul3Outlet
    <System.Runtime.Serialization.EnumMember> TemperatureAmbient
    ''' <summary>
    ''' The inside-insulation temperatures follow the same mirroring on a step of three:
    ''' Insul1InsideInlet 15, 16 and 17 for the inlet members, then 18, 19 and 20 for the outlet
    ''' members.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> TemperatureInsul1InsideInlet
    <System.Runtime.Serialization.EnumMember> TemperatureInsul2InsideInlet
    <System.Runtime.Serialization.EnumMember> TemperatureInsul3InsideInlet
    <System.Runtime.Serialization.EnumMember> TemperatureInsul1InsideOutlet
    <System.Runtime.Serialization.EnumMember> TemperatureInsul2InsideOutlet
    <System.Runtime.Serialization.EnumMember> TemperatureInsul3InsideOutlet
    ''' <summary>
    ''' TemperatureoFluidInlet and TemperatureoFluidOutlet take 21 and 22. Their spelling as it
    ''' stands is exactly the serialized text, so a peer must match it character for character.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> TemperatureoFluidInlet
    <System.Runtime.Serialization.EnumMember> TemperatureoFluidOutlet
    ''' <summary>
    ''' HeatRate is 23 and HeatFlux 24 here, but 63 and 64 in the pipe output enum and 20 and 19 in
    ''' the pipe input enum. Converting between these enums must therefore go by member name, not by
    ''' casting the integer.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> HeatRate
    <System.Runtime.Serialization.EnumMember> HeatFlux
    ''' <summary>
    ''' The conductivity members repeat the step-of-three pattern: Insul1Inlet 25 to Insul3Inlet 27,
    ''' then the outlet members 28 to 30.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> ConductivityInsul1Inlet
    <System.Runtime.Serialization.EnumMember> ConductivityInsul2Inlet
    <System.Runtime.Serialization.EnumMember> ConductivityInsul3Inlet
    <System.Runtime.Serialization.EnumMember> ConductivityInsul1Outlet
    <System.Runtime.Serialization.EnumMember> ConductivityInsul2Outlet
    <System.Runtime.Serialization.EnumMember> ConductivityInsul3Outlet
End Enum
''' <summary>
''' No member is given a value, so Length is 0 and the thirty members run from 0 to 29. Because 0 is
''' a valid member, a default-initialized field reads as Length rather than failing to serialize.
''' Name sits at 7 here, against 1 in the heat-transfer enum.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"), System.Runtime.Serialization.DataContractAttribute(Name:="AFTAPIParameters.APIParamPipeInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamPipeInput As Integer
    <System.Runtime.Serialization.EnumMember> Length
    <System.Runtime.Serialization.EnumMember> DesignFctAddLoss
    <System.Runtime.Serialization.EnumMember> DesignFctHT
    <System.Runtime.Serialization.EnumMember> DesignFct
    <System.Runtime.Serialization.EnumMember> SpecialCond
    <System.Runtime.Serialization.EnumMember> OptLevel
    <System.Runtime.Serialization.EnumMember> ScaleFactor
    ''' <summary>
    ''' Name is 7, so code that reuses the heat-transfer enum's Name value of 1 would land on
    ''' DesignFctAddLoss in this enum.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> Name
    <System.Runtime.Serialization.EnumMember> InitialGuessFlowrate
    <System.Runtime.Serialization.EnumMember> NominalSizeSet
    <System.Runtime.Serialization.EnumMember> NominalSizeInc
    <System.Runtime.Serialization.EnumMember> NominalTypeSet
    <System.Runtime.Serialization.EnumMember> ID
    <System.Runtime.Serialization.EnumMember> DuctHeight
    <System.Runtime.Serialization.EnumMember> DuctWidth
    <System.Runtime.Serialization.EnumMember> FlowArea
    <System.Runtime.Serialization.EnumMember> WetPerim
    <System.Runtime.Serialization.EnumMember> SpecifiedLoss
    <System.Runtime.Serialization.EnumMember> RoughnessVal
    ''' <summary>
    ''' HeatFlux 19 comes before HeatRate 20 here, the reverse of their order in both output enums,
    ''' so a mapping that assumes both members keep the same relative order across these enums swaps
    ''' them.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> HeatFlux
    <System.Runtime.Serialization.EnumMember> HeatRate
    <System.Runtime.Serialization.EnumMember> AmbTemp
    <System.Runtime.Serialization.EnumMember> AmbVelo
    <System.Runtime.Serialization.EnumMember> SoilTemp
    <System.Runtime.Serialization.EnumMember> BuriedDepth
    <System.Runtime.Serialization.EnumMember> UserExtConvectionCoeff
    <System.Runtime.Serialization.EnumMember> UserIntConvectionCoeff
    <System.Runtime.Serialization.EnumMember> AnnularOD
    <System.Runtime.Serialization.EnumMember> AnnularID
    ''' <summary>
    ''' Material closes the list at 29. The pipe output enum also has a Material member, at 102, as
    ''' a separate value.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> Material
End Enum
''' <summary>
''' Three members, LossValue 0, CdA 1 and FlowArea 2. FlowArea is also declared in the pipe input
''' enum at 15 and in the valve output enum at 9, and each of these is an unrelated integer.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"), System.Runtime.Serialization.DataContractAttribute(Name:="AFTAPIParameters.APIParamJunctionVenturiInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionVenturiInput As Integer
    <System.Runtime.Serialization.EnumMember> LossValue
    <System.Runtime.Serialization.EnumMember> CdA
    <System.Runtime.Serialization.EnumMember> FlowArea
End Enum

''' <summary>
''' Ten members from Type at 0 to DownstreamArea at 9. The upstream trio at 4 to 6 mirrors the
''' downstream trio at 7 to 9, so a downstream member equals its upstream counterpart plus three.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"), System.Runtime.Serialization.DataContractAttribute(Name:="AFTAPIParameters.APIParamJunctionWeirInput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionWeirInput As Integer
    ''' <summary>
    ''' Type is a VB keyword, so it is bracketed to serve as a member name. The brackets are not
    ''' part of the name, and the member serializes as Type.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> [Type]
    <System.Runtime.Serialization.EnumMember> SurfacePressure
    <System.Runtime.Serialization.EnumMember> NotchWidth
    <System.Runtime.Serialization.EnumMember> ChannelWidth
    <System.Runtime.Serialization.EnumMember> UpstreamBottomElevation
    <System.Runtime.Serialization.EnumMember> UpstreamWeirHeight
    <System.Runtime.Serialization.EnumMember> UpstreamArea
    <System.Runtime.Serialization.EnumMember> DownstreamBottomElevation
    <System.Runtime.Serialization.EnumMember> DownstreamWeirHeight
    <System.Runtime.Serialization.EnumMember> DownstreamArea
End Enum

''' <summary>
''' The largest enum, with 169 members from VolFlowRateInlet at 0 to ReynoldsNumberExteriorOutlet at
''' 168, all numbered implicitly. Because nothing pins a value, removing or reordering any member
''' renumbers every member after it, which affects code that stores or compares these as integers
''' but not the serialized names.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"), System.Runtime.Serialization.DataContractAttribute(Name:="AFTAPIParameters.APIParamPipeOutput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamPipeOutput As Integer
    <System.Runtime.Serialization.EnumMember> VolFlowRateInlet
    <System.Runtime.Serialization.EnumMember> VolFlowRateOutlet
    <System.Runtime.Serialization.EnumMember> VolFlowRateAverage
    ''' <summary>
    ''' MassFlowRate is 3 here but 2 in the valve output enum, another case where one name carries
    ''' different integers.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> MassFlowRate
    <System.Runtime.Serialization.EnumMember> VelocityInlet
    <System.Runtime.Serialization.EnumMember> VelocityOutlet
    <System.Runtime.Serialization.EnumMember> VelocityAverage
    ''' <summary>
    ''' The static pressure trio is at 7, 8 and 9 and the stagnation trio at 10, 11 and 12, each
    ''' ordered Inlet, Outlet, Average. Several later property groups, such as temperature, enthalpy
    ''' and density, repeat that order.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> PressureStaticInlet
    <System.Runtime.Serialization.EnumMember> PressureStaticOutlet
    <System.Runtime.Serialization.EnumMember> PressureStaticAverage
    <System.Runtime.Serialization.EnumMember> PressureStagnationInlet
    <System.Runtime.Serialization.EnumMember> PressureStagnationOutlet
    <System.Runtime.Serialization.EnumMember> PressureStagnationAverage
    <System.Runtime.Serialization.EnumMember> PressureStaticMaximum
    <System.Runtime.Serialization.EnumMember> PressureStaticMinimum
    <System.Runtime.Serialization.EnumMember> PressureDynamic
    <System.Runtime.Serialization.EnumMember> PressureLossStaticTotal
    <System.Runtime.Serialization.EnumMember> PressureLossStaticFrictionWall
    <System.Runtime.Serialization.EnumMember> PressureLossStaticFrictionComponent
    <System.Runtime.Serialization.EnumMember> PressureLossStaticAcceleration
    <System.Runtime.Serialization.EnumMember> PressureLossGravity
    <System.Runtime.Serialization.EnumMember> PressureLossStagTotal
    <System.Runtime.Serialization.EnumMember> PressureGradientStagTotal
    <System.Runtime.Serialization.EnumMember> PressureGradientFrictionWall
    <System.Runtime.Serialization.EnumMember> PressureGradientGravity
    <System.Runtime.Serialization.EnumMember> HeadGradient
    ''' <summary>
    ''' GradelineHydraulicInlet and GradelineHydraulicOutlet take 26 and 27, and the energy pair
    ''' takes 28 and 29. EglAverage and HglAverage, far below at 125 and 126, are separate members.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> GradelineHydraulicInlet
    <System.Runtime.Serialization.EnumMember> GradelineHydraulicOutlet
    <System.Runtime.Serialization.EnumMember> GradelineEnergyInlet
    <System.Runtime.Serialization.EnumMember> GradelineEnergyOutlet
    <System.Runtime.Serialization.EnumMember> HeadLoss
    <System.Runtime.Serialization.EnumMember> TemperatureStaticInlet
    <System.Runtime.Serialization.EnumMember> TemperatureStaticOutlet
    <System.Runtime.Serialization.EnumMember> TemperatureStaticAverage
    <System.Runtime.Serialization.EnumMember> TemperatureStagnationInlet
    <System.Runtime.Serialization.EnumMember> TemperatureStagnationOutlet
    <System.Runtime.Serialization.EnumMember> TemperatureStagnationAverage
    <System.Runtime.Serialization.EnumMember> TemperatureLossStagnation
    <System.Runtime.Serialization.EnumMember> EnthalpyStaticInlet
    <System.Runtime.Serialization.EnumMember> EnthalpyStaticOutlet
    <System.Runtime.Serialization.EnumMember> EnthalpyStaticAverage
    <System.Runtime.Serialization.EnumMember> EnthalpyStagnationInlet
    <System.Runtime.Serialization.EnumMember> EnthalpyStagnationOutlet
    <System.Runtime.Serialization.EnumMember> EnthalpyStagnationAverage
    <System.Runtime.Serialization.EnumMember> EnthalpyLossStagnation
    <System.Runtime.Serialization.EnumMember> DensityStaticInlet
    <System.Runtime.Serialization.EnumMember> DensityStaticOutlet
    <System.Runtime.Serialization.EnumMember> DensityStaticAverage
    <System.Runtime.Serialization.EnumMember> DensityStagnationInlet
    <System.Runtime.Serialization.EnumMember> DensityStagnationOutlet
    <System.Runtime.Serialization.EnumMember> DensityStagnationAverage
    <System.Runtime.Serialization.EnumMember> CompositionMassFraction
    <System.Runtime.Serialization.EnumMember> CompositionMoleFraction
    <System.Runtime.Serialization.EnumMember> ViscosityInlet
    <System.Runtime.Serialization.EnumMember> ViscosityOutlet
    <System.Runtime.Serialization.EnumMember> ViscosityAverage
    <System.Runtime.Serialization.EnumMember> ConductivityInlet
    <System.Runtime.Serialization.EnumMember> ConductivityOutlet
    <System.Runtime.Serialization.EnumMember> ConductivityAverage
    <System.Runtime.Serialization.EnumMember> SpecificHeatInlet
    <System.Runtime.Serialization.EnumMember> SpecificHeatOutlet
    <System.Runtime.Serialization.EnumMember> SpecificHeatAverage
    <System.Runtime.Serialization.EnumMember> VaporPressureMinimum
    ''' <summary>
    ''' HeatRate is 63 and HeatFlux 64 here, so heat-transfer output values at 23 and 24 cannot be
    ''' reused against this enum.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> HeatRate
    <System.Runtime.Serialization.EnumMember> HeatFlux
    <System.Runtime.Serialization.EnumMember> TemperatureWallInlet
    <System.Runtime.Serialization.EnumMember> TemperatureWallOutlet
    <System.Runtime.Serialization.EnumMember> TemperatureWallAverage
    <System.Runtime.Serialization.EnumMember> ResistanceWall
    <System.Runtime.Serialization.EnumMember> VelocitySonicInlet
    <System.Runtime.Serialization.EnumMember> VelocitySonicOutlet
    <System.Runtime.Serialization.EnumMember> VelocitySonicAverage
    <System.Runtime.Serialization.EnumMember> FlowEnergyInlet
    <System.Runtime.Serialization.EnumMember> FlowEnergyOutlet
    <System.Runtime.Serialization.EnumMember> ConvectionCoefInternal
    <System.Runtime.Serialization.EnumMember> ConvectionCoefOverall
    <System.Runtime.Serialization.EnumMember> HeatTransferArea
    <System.Runtime.Serialization.EnumMember> MachNumberInlet
    <System.Runtime.Serialization.EnumMember> MachNumberOutlet
    <System.Runtime.Serialization.EnumMember> MachNumberAverage
    <System.Runtime.Serialization.EnumMember> FrictionFactor
    <System.Runtime.Serialization.EnumMember> ReynoldsNumberInlet
    <System.Runtime.Serialization.EnumMember> ReynoldsNumberOutlet
    <System.Runtime.Serialization.EnumMember> ReynoldsNumberAverage
    <System.Runtime.Serialization.EnumMember> PrandtlNumber
    <System.Runtime.Serialization.EnumMember> CompressibilityFactorInlet
    <System.Runtime.Serialization.EnumMember> CompressibilityFactorOutlet
    <System.Runtime.Serialization.EnumMember> CompressibilityFactorAverage
    <System.Runtime.Serialization.EnumMember> GammaInlet
    <System.Runtime.Serialization.EnumMember> GammaOutlet
    <System.Runtime.Serialization.EnumMember> GammaAverage
    <System.Runtime.Serialization.EnumMember> LossFactorFriction
    <System.Runtime.Serialization.EnumMember> LossFactorComponents
    <System.Runtime.Serialization.EnumMember> LossFactorTotal
    ''' <summary>
    ''' Length is 94 in this output list but 0 in the pipe input enum. Input and output identifiers
    ''' for the same quantity are distinct values in distinct types.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> Length
    <System.Runtime.Serialization.EnumMember> DiameterHydraulic
    <System.Runtime.Serialization.EnumMember> AreaFlow
    <System.Runtime.Serialization.EnumMember> RoughnessParameter
    <System.Runtime.Serialization.EnumMember> TemperatureAmbient
    <System.Runtime.Serialization.EnumMember> HeatTransferModel
    <System.Runtime.Serialization.EnumMember> FluidName
    <System.Runtime.Serialization.EnumMember> JunctionsConnected
    <System.Runtime.Serialization.EnumMember> Material
    ''' <summary>
    ''' NominalSize 103, ScheduleType 104 and PipeCostValueTotal 107 are separate members from
    ''' OriginalPipeNominalSize, OriginalPipeTypeSchedule and OriginalPipeCostValue at 147 to 149.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> NominalSize
    <System.Runtime.Serialization.EnumMember> ScheduleType
    <System.Runtime.Serialization.EnumMember> NameOfPipe
    <System.Runtime.Serialization.EnumMember> StatusOfPipe
    <System.Runtime.Serialization.EnumMember> PipeCostValueTotal
    <System.Runtime.Serialization.EnumMember> TemperatureSaturationInlet
    <System.Runtime.Serialization.EnumMember> TemperatureSaturationOutlet
    <System.Runtime.Serialization.EnumMember> TemperatureSuperheatInlet
    <System.Runtime.Serialization.EnumMember> TemperatureSuperheatOutlet
    <System.Runtime.Serialization.EnumMember> HeadDynamic
    <System.Runtime.Serialization.EnumMember> ResidenceTime
    <System.Runtime.Serialization.EnumMember> EquivalentLength
    <System.Runtime.Serialization.EnumMember> ElevationInlet
    <System.Runtime.Serialization.EnumMember> ElevationOutlet
    ''' <summary>
    ''' The design-factor trio here is 117 to 119. Its members are named differently from DesignFct,
    ''' DesignFctAddLoss and DesignFctHT in the pipe input enum, and the order differs too:
    ''' DesignFactor comes first here, but last of the three there.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> DesignFactor
    <System.Runtime.Serialization.EnumMember> DesignFactorFittingsAndLosses
    <System.Runtime.Serialization.EnumMember> DesignFactorHeatTransfer
    <System.Runtime.Serialization.EnumMember> SpecificVolumeInlet
    <System.Runtime.Serialization.EnumMember> SpecificVolumeOutlet
    <System.Runtime.Serialization.EnumMember> SpecificVolumeAverage
    <System.Runtime.Serialization.EnumMember> VolumetricFlowRateAccumulated
    <System.Runtime.Serialization.EnumMember> MassFlowRateAccumulated
    <System.Runtime.Serialization.EnumMember> EglAverage
    <System.Runtime.Serialization.EnumMember> HglAverage
    <System.Runtime.Serialization.EnumMember> PressureLossStaticFrictionTotal
    <System.Runtime.Serialization.EnumMember> SubmergenceInlet
    <System.Runtime.Serialization.EnumMember> SubmergenceOutlet
    <System.Runtime.Serialization.EnumMember> DepthInlet
    <System.Runtime.Serialization.EnumMember> DepthOutlet
    <System.Runtime.Serialization.EnumMember> SubmergenceInletMargin
    <System.Runtime.Serialization.EnumMember> SubmergenceOutletMargin
    <System.Runtime.Serialization.EnumMember> TemperatureLossStatic
    ''' <summary>
    ''' ScaleFactor is 135 here, against 6 in the pipe input enum.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> ScaleFactor
    <System.Runtime.Serialization.EnumMember> VolumeFluid
    <System.Runtime.Serialization.EnumMember> Wavespeed
    <System.Runtime.Serialization.EnumMember> PressureAmbientInlet
    <System.Runtime.Serialization.EnumMember> PressureAmbientOutlet
    <System.Runtime.Serialization.EnumMember> CommunicationTime
    <System.Runtime.Serialization.EnumMember> EffectiveHazenWilliamsFactor
    <System.Runtime.Serialization.EnumMember> VaporPressureMarginMinimum
    <System.Runtime.Serialization.EnumMember> TemperatureOuterSurfaceInlet
    <System.Runtime.Serialization.EnumMember> TemperatureOuterSurfaceOutlet
    <System.Runtime.Serialization.EnumMember> TemperatureOuterSurfaceAverage
    <System.Runtime.Serialization.EnumMember> ConvectionCoefExternal
    <System.Runtime.Serialization.EnumMember> OriginalPipeNominalSize
    <System.Runtime.Serialization.EnumMember> OriginalPipeTypeSchedule
    <System.Runtime.Serialization.EnumMember> OriginalPipeCostValue
    <System.Runtime.Serialization.EnumMember> ResistanceTotal
    <System.Runtime.Serialization.EnumMember> ReynoldsNumberCritical
    <System.Runtime.Serialization.EnumMember> MassFluid
    <System.Runtime.Serialization.EnumMember> LaminarAndNonnewtonianCorrectionStrength
    <System.Runtime.Serialization.EnumMember> LaminarAndNonnewtonianCorrectionState
    <System.Runtime.Serialization.EnumMember> DensityAtStpConditions
    <System.Runtime.Serialization.EnumMember> DensityAtNormalConditions
    ''' <summary>
    ''' The final block, from NusseltNumberInlet at 157 to the end at 168, is made of Inlet and
    ''' Outlet pairs, so each Outlet member equals its Inlet member plus one.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> NusseltNumberInlet
    <System.Runtime.Serialization.EnumMember> NusseltNumberOutlet
    <System.Runtime.Serialization.EnumMember> NusseltNumberExteriorInlet
    <System.Runtime.Serialization.EnumMember> NusseltNumberExteriorOutlet
    <System.Runtime.Serialization.EnumMember> PrandtlNumberExteriorInlet
    <System.Runtime.Serialization.EnumMember> PrandtlNumberExteriorOutlet
    <System.Runtime.Serialization.EnumMember> GrashofNumberExteriorInlet
    <System.Runtime.Serialization.EnumMember> GrashofNumberExteriorOutlet
    <System.Runtime.Serialization.EnumMember> RayleighNumberExteriorInlet
    <System.Runtime.Serialization.EnumMember> RayleighNumberExteriorOutlet
    <System.Runtime.Serialization.EnumMember> ReynoldsNumberExteriorInlet
    ''' <summary>
    ''' Last member at 168. Appending new members after it is the only change that keeps every
    ''' existing integer in this enum.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> ReynoldsNumberExteriorOutlet
End Enum
''' <summary>
''' Twenty-six members numbered 0 to 25, from ValveType to XtEstimated. Cv at 6 pairs with
''' CvEstimated at 21, while Kv and KvEstimated sit together at 22 and 23 and Xt and XtEstimated at
''' 24 and 25.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"), System.Runtime.Serialization.DataContractAttribute(Name:="AFTAPIParameters.APIParamJunctionValveOutput", [Namespace]:="http://schemas.datacontract.org/2004/07/CodeBase")>
Public Enum AFTAPIParametersAPIParamJunctionValveOutput As Integer
    <System.Runtime.Serialization.EnumMember> ValveType
    <System.Runtime.Serialization.EnumMember> VolumetricFlowRate
    <System.Runtime.Serialization.EnumMember> MassFlowRate
    <System.Runtime.Serialization.EnumMember> PressureDropStagnation
    <System.Runtime.Serialization.EnumMember> HeadLoss
    <System.Runtime.Serialization.EnumMember> PressureStaticInlet
    <System.Runtime.Serialization.EnumMember> Cv
    <System.Runtime.Serialization.EnumMember> K
    <System.Runtime.Serialization.EnumMember> OpenPercentage
    <System.Runtime.Serialization.EnumMember> FlowArea
    <System.Runtime.Serialization.EnumMember> ValveState
    <System.Runtime.Serialization.EnumMember> JunctionName
    <System.Runtime.Serialization.EnumMember> EquivalentOrificeArea
    <System.Runtime.Serialization.EnumMember> EquivalentOrificeDiameter
    <System.Runtime.Serialization.EnumMember> VolumetricFlowRateAccumulated
    <System.Runtime.Serialization.EnumMember> MassFlowRateAccumulated
    ''' <summary>
    ''' PressureStaticOutlet is 16, far from PressureStaticInlet at 5, so code must not assume an
    ''' outlet member is its inlet member plus one in this enum.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> PressureStaticOutlet
    <System.Runtime.Serialization.EnumMember> PressureDropStatic
    <System.Runtime.Serialization.EnumMember> FpCorrection
    <System.Runtime.Serialization.EnumMember> FrCorrection
    <System.Runtime.Serialization.EnumMember> ValveReynoldsNumber
    <System.Runtime.Serialization.EnumMember> CvEstimated
    <System.Runtime.Serialization.EnumMember> Kv
    <System.Runtime.Serialization.EnumMember> KvEstimated
    <System.Runtime.Serialization.EnumMember> Xt
    ''' <summary>
    ''' XtEstimated ends the list at 25. Adding members after it leaves all existing valve output
    ''' integers unchanged.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember> XtEstimated
End Enum
End Namespace
