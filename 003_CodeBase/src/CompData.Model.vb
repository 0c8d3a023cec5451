' The pipe-network program's model objects, the constants of its data strings and object lists,
' and the enums of its change-parameter calls.
Partial Public Module CompData

    Friend Enum ChangeParamsEnum As Integer
        prmPipeOptLevel = 1
        prmPipeSpecialCond
        prmJctWeirType
        prmJctWeirSurfacePres
        prmJctWeirNotchWidth
        prmJctWeirChannelWidth
        prmJctWeirUpstreamBottomElev
        prmJctWeirUpstreamWeirHeight
        prmJctWeirUpstreamArea
        prmJctWeirDownstreamBottomElev
        prmJctWeirDownstreamWeirHeight
        prmJctWeirDownstreamArea
    End Enum

    Friend Enum ChangeCodeEnum As Integer
        chngcodeSet = 0
    End Enum

    Friend Enum ChangeObjErrorEnum As Integer
        chngerrNone = 0
        chngerrInvalidParamID
        chngerrParamValueInvalid
        chngerrParamConflict
    End Enum

    ' Object types, and the data set kinds a raw data reference stands for.
    Friend Const OT_PIPE As Integer = 1
    Friend Const OT_JUNCTION As Integer = 2
    Friend Const JCT_SET As Integer = 1
    Friend Const JCT_TYPE_SPECIFIC_SET As Integer = 2
    Friend Const ANODE_PUMP As Integer = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP
    ' Fields of a scenario's object list entry (CScenario.GetJctTagAndNameFromList).
    Friend Const JDS_TAG As Integer = 1
    Friend Const JDS_SUBTYPE As Integer = 2
    Friend Const JDS_NAME As Integer = 3
    ' CJctCommon.CopyMeFrom command that copies the raw data file name only.
    Friend Const diCommand_RAW_DATA_FILE_NAME As Integer = 10

    ''' <summary>
    ''' The parameter preferences of the pipe-network program: the flow and pressure parameter types
    ''' new junctions take, what new pipes take (last or default material, size, type, elevation),
    ''' highlighting, the unit system shown first and the unit filter with its industries.
    ''' </summary>
    Partial Structure ParameterSpecs
        Dim FlowType As Integer
        Dim PressureType As Integer
        Dim DefaultMaterial As String
        Dim UseLastPipeAsDefault As Boolean
        Dim LastMaterial As String
        Dim LastSize As String
        Dim LastType As String
        Dim ElevationSpecified As Integer
        Dim LastElevation As Single
        Dim LastElevationUnits As String
        Dim Highlight As Integer
        Dim SIDefault As Boolean
        Dim UnitFilter As Integer
        Dim UnitIndustries As List(Of Integer)
    End Structure

    ''' <summary>Whether the model has output, and the group the NFPA report covers.</summary>
    Partial Structure OutputStyle
        Dim IsThereOutput As Boolean
        Dim NFPAGroupName As String
    End Structure

    ''' <summary>The transient run's settings.</summary>
    Friend Structure TransientControlSettings
        Public StartTimeSeconds As Single
    End Structure

    Friend TransientControl As TransientControlSettings

    ''' <summary>The name of junction type JctType, e.g. "Jet Pump" for 18.</summary>
    Friend Function JunctionTypeText(ByVal JctType As Integer) As String
        Dim Name As String = [Enum].GetName(GetType(ArrowAPI.GlobalDeclarationsJunctionTypeEnum), JctType)
        If Name Is Nothing Then Return ""
        Return Globalization.CultureInfo.InvariantCulture.TextInfo.ToTitleCase(Name.Replace("_", " ").ToLowerInvariant())
    End Function

    Friend SystemData As SystemProperties
    Friend WkspGroups As New CGroupManager
    Friend ScenarioMgr As New CScenarioManager
    Friend RawDataManager As New CRawDataManager
    Friend AllJctTypeObj As New CJctCommon
    Friend GeneralPref As New CGeneralPreferences
    Friend WorkspacePref As New CWorkspacePreferences
    Friend CustomJctObj() As CCustomJct
    ''' <summary>The user's own fluids (custom fluid library), 1 to NumCustomFluids.</summary>
    Friend CustomFluidObj() As CFluid
    Friend NumCustomFluids As Integer
    Friend SolutionData As New CSolutionControl
    Friend NumCustomJcts As Integer
    ''' <summary>The solids of the model, 1-based (entry 0 is not used).</summary>
    Friend SolidsObj As New List(Of CSolids) From {Nothing}

    Friend ReadOnly Property NumSolidsObjs() As Integer
        Get
            Return SolidsObj.Count - 1
        End Get
    End Property

End Module
