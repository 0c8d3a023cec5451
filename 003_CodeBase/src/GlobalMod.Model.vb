' The pipe-network program's junctions and pipes, its language, and the enums its junction, pipe
' and raw-data classes use.
Partial Module GlobalMod

    ''' <summary>The junctions and pipes of the model, 1 to MaxJctIndex and 1 to MaxPipeIndex; JctObj(0) is a scratch junction.</summary>
    Friend JctObj() As CJctCommon
    Friend PipeObj() As CPipe
    Friend MaxJctIndex As Integer
    Friend MaxPipeIndex As Integer
    Friend LanguageObj As New CLanguage
    Friend SuppressClearOutput As Boolean

    ' The host program's windows (stand-ins in Host/).
    Friend FORMMDI As New MDIForm
    Friend FORMInput As New InputForm
    Friend FORMWorkspace As New WorkspaceForm
    Friend FORMMenus As New MenusForm
    Friend FORMOutput As New OutputForm

    Friend Enum FormEnum As Integer
        formProcessSystem = 19
    End Enum

    Friend Enum MenuIDEnum As Integer
        Menu_MDI_ProblemSetup = 2
        Menu_MDI_Calculate = 4
    End Enum

    Friend Enum PrimaryWindowEnum As Integer
        MODEL_DATA_WINDOW = 1
    End Enum

    Friend Enum costcalcmodeEnum As Integer
        costcalcFullCost = 1
    End Enum

    Friend Enum PipeDrawModeEnum As Integer
        Line = 0
        Orthogonal = 1
        Isometric = 2
    End Enum

    ''' <summary>Saved state of the model; ModelSaved and ModelNotSaved match the Boolean ModelSavedFlag.</summary>
    Friend Enum ModelSaveFlagEnum As Integer
        ModelSaved = -1
        ModelNotSaved = 0
        modelNotSavedDoNotEraseOutput = 1
        MODEL_CLEAR_OUTPUTS = 2
    End Enum

    Friend Enum JunctiontypeEnum As Integer
        JunctiontypeWeir = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.WEIR
        ELBOW = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.ELBOW
        TEE_AND_WYE = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.TEE_AND_WYE
        VALVE = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.VALVE
    End Enum

    Friend Enum fluidPropertyTypeEnum As Integer
        fluidPropertyDensity = 0
        fluidPropertyViscosity
        fluidPropertySpecificHeat
        fluidPropertyConductivity
        fluidPropertyVaporPressure
        fluidPropertyEnthalpy
        fluidPropertyBulkModulus
        fluidPropertyYieldStress
        fluidPropertyRigidityCoef
        fluidPropertyDensityTable
    End Enum

    ''' <summary>Columns of a fluid's property raw data set (CFluid.InterpolatedColumn).</summary>
    Friend Const fluidPropertyIndex_Density As Integer = 0
    Friend Const fluidPropertyIndex_Viscosity As Integer = 1
    Friend Const fluidPropertyIndex_SpecificHeat As Integer = 2
    Friend Const fluidPropertyIndex_ThermalConductivity As Integer = 3
    Friend Const fluidPropertyIndex_VaporPressure As Integer = 4
    Friend Const fluidPropertyIndex_BulkModulus As Integer = 5
    Friend Const fluidPropertyIndex_RigidityCoefficient As Integer = 6
    Friend Const fluidPropertyIndex_YieldStress As Integer = 7

    ''' <summary>
    ''' How a fluid property is given (CFluid's curve fit types): polynomial constants, a raw data
    ''' set, the standard viscosity equation in kelvin, the standard vapour pressure equation.
    ''' </summary>
    Friend Const CodeBaseFluidPropertyOption As Integer = -3
    Friend Const CodeBaseRawDataOption As Integer = 2
    Friend Const CodeBaseStandardDataOption As Integer = -6
    Friend Const CodeBaseStandardDataOptionTemp As Integer = -5
    ''' <summary>Fluid type of a fluid from this code base's own fluid database (CFluid.FluidType 2).</summary>
    Friend Const CodeBaseCPFluid As Integer = 2
    ''' <summary>A fluid's independent variable (FLUID.FluidIndVarText): temperature, solids concentration (Newtonian, Bingham plastic).</summary>
    Friend Const CodeBaseTIndependent As Integer = 0
    Friend Const CodeBaseTPIndependent As Integer = 1
    Friend Const CodeBaseTXTCIndependent As Integer = 2

    ''' <summary>
    ''' Bound types of Common.CheckParameterMagnitude, under the names the dialogs use: 0 makes the
    ''' bound inclusive, 1 exclusive, 2 turns it off. GreaterThan is the weir editor's upper-bound
    ''' type for dimensions that "must be 0 or greater" (WeirForm DataOnCloseOK): no upper bound.
    ''' notMoreThan is the upper-bound type of concentrations that have no maximum (grams per litre,
    ''' solids ratio: SystemPropertiesForm_Fathom IsConcentrationOK); notLessThan an inclusive bound.
    ''' </summary>
    Friend Enum magnitudeValueTypeEnum As Integer
        GreaterThanOrEqualTo = 0
        notLessThan = 0
        notMoreThan = 2
        magnitudeValueGreaterThanOrEqualToTypeEnum = 0
        magnitudeValueLessThanOrEqualToTypeEnum = 0
        GreaterThan = 2
        magvaluetypeIsGreaterThan = 1
        MUST_BE_GREATER_THAN = 1
        magvaluetypeCannotBeNegative = 2
        AND_THIS_VALUE = 2
    End Enum

    ''' <summary>Gravitational acceleration, ft/s2, where the model has a variable gravity.</summary>
    Friend G As Single = 32.17404F

    ''' <summary>How a transient starts: at its start time, or from one or two events (the weir editor's choices).</summary>
    Friend Enum AbsoluteTimeEnum As Integer
        AbsoluteTime = 0
        SingleEvent = 1
        CyclicDualEvent = 2
        SequentialDualEvent = 3
    End Enum

    Friend Enum TransientSpecialConditionEnum As Integer
        TransientSpecialConditionNone = 0
        TransientSpecialConditionIgnoreTransient = 1
        TransientSpecialConditionFlowOnly = 2
    End Enum

    Friend Enum specialconditionEnum As Integer
        Specialconditiontypenone = 0
        Specialconditiontypeignore = 1
    End Enum

    ''' <summary>Curve fit types; an XY interpolation reads a raw data set (as CFluid's fit type 2).</summary>
    Friend Enum curvefittypeEnums As Integer
        headcapacitycurve = 1
        curvefittypeXYInterpolation = 2
    End Enum

    ''' <summary>Where a transient event is measured; the pipe kinds come first (PIPEMod.EventParameterType).</summary>
    Friend Enum EventEnum As Integer
        EventTypeNone = 0
        EventTypePipe = 1
        EventTypePipeDifferential = 2
        EventTypeJct = 3
        EventTypeElbow = 4
        EventTypeWYE = 5
    End Enum

    Friend Enum solidsourceEnum As Integer
        solidsourceNone = 0
        solidsourceDatabase = 2
        solidsourceUser = 1
    End Enum

    Friend Enum analysisTypeEnum As Integer
        analysisTypeSteady = 0
        analysisTypeTransientXTS = 1
    End Enum

    Friend Enum datasourceEnum As Integer
        datasourceCurrent = 0
        datasourceScenario = 1
    End Enum

    Friend Enum specwinUsageEnum As Integer
        specwinUsageNormal = 0
        specwinUsageNormalNoJump = 1
        specwinUsageGlobalEdit = 2
        specwinUsageDataReview = 3
        specwinUsageCustomJctEdit = 4
        specwinUsageCustomJctReview = 5
    End Enum

    Friend Enum solverValueTypeEnum As Integer
        solverValueSteady = 0
        solverValueTransient = 1
    End Enum

    Friend Enum WeirTypeEnum As Integer
        RectangularSharp = 0
        VNotchSharp = 1
        Cipolletti = 2
    End Enum

    Friend Enum WeirEquationEnum As Integer
        Francis = 0
    End Enum

End Module
