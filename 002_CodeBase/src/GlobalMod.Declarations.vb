Partial Module GlobalMod

    'Kinds of demo version (DemoType)
    Friend Enum DemoTypeEnum As Integer
        None = 0
        IncludeOnlyApprovedFluids = 1
        IncludeApprovedFluidsAndProjects = 3
    End Enum

    'PrintFormatForm.FormatType
    Friend Enum FormatEnum As Integer
        print_ = 0
        export = 1
        save_current = 2
        save_as = 3
    End Enum

    'Index of the Tornevia data path object in PathObj() (see SetupGlobalPaths)
    Friend Const gTorneviaPath As Integer = 4

    'Complexity level of the version (Version.IsJctTypeValidForApp, the fluid dialogs); 0 unless set
    Public ComplexityLevel As Integer

    'Starting search index for CPathObj.FindPathToFile
    Friend Enum cFileTypes As Integer
        cBinaryFileType = 1
    End Enum

    'Status of a unit family or a unit type
    Friend Enum UnitStatus As Integer
        Available = Units.NORMAL_UNIT_STATUS
        visible = Units.NORMAL_UNIT_STATUS
        Unavailable = Units.DISABLED_UNIT_STATUS
    End Enum

    'Unit family of an output parameter (COutputParam.UnitType); UnitTypeNone for a parameter without units
    Friend Enum UnitType As Integer
        UnitTypeNone = -1
        VelocityUnit = Units.UNIT_TYPE_VELOCITY
        PressureUnit = Units.UNIT_TYPE_PRESSURE
        TemperatureUnit = Units.UNIT_TYPE_TEMPERATURE
        DensityUnit = Units.UNIT_TYPE_DENSITY
        ThermalConductivityUnit = Units.UNIT_TYPE_CONDUCTIVITY
        SpecificEntropyUnit = Units.UNIT_TYPE_SPEC_HEAT
        ViscosityUnit = Units.UNIT_TYPE_VISCOSITY
        SpecificEnergyUnit = Units.UNIT_TYPE_ENTHALPY
        QualityUnit = Units.UNIT_TYPE_PERCENT
        SpecificVolumeUnit = Units.UNIT_TYPE_SPECIFIC_VOLUME
        KinematicViscosityUnit = Units.UNIT_TYPE_KINE_VISC
        SurfaceTensionUnit = Units.UNIT_TYPE_SURFAC_TENS
        VolumeExpansivityUnit = Units.UNIT_TYPE_BETA
        TempDiffUnit = Units.UNIT_TYPE_TEMP_DIFF
    End Enum

    'COutputParam.ObjType
    Friend Enum TorneviaOutputType As Integer
        TEXT_BOX_OUTPUT = 0
    End Enum

    'Kinds of flag value, as numbered in GetSpecialOutputFlags
    Friend Enum OutputType As Integer
        Generic = 0
        NotSig = 2
    End Enum

    'Setting of Common.ListSelect (ApplyUnitsForm passes -1, 0 and 1)
    Friend Enum ListBoxSelect As Integer
        All = -1
        None = 0
        Invert = 1
        Highlighted = 2
        NotHighlighted = 3
    End Enum

    'Property numbers of AFTGetPropertyResults (the same numbers as propertyEnum where they meet)
    Friend Enum enumPropertyType As Integer
        atpDPressure = 1
        atpDTemperature = 2
        atpDEnthalpy = 3
        atpDSpecificVolume = 4
        atpDDensity = 5
        atpDEntropy = 6
        atpDInternalEnergy = 7
        atpDQuality = 8
        atpDCalculationFlags = 11
        atpDThermalConductivity = 12
        atpDViscosity = 13
        atpDCp = 14
        atpDCv = 15
        atpDSoundVelocity = 16
        atpDKappa = 17
        atpDPrdl_therm = 18
        atpDCompressibilityFactor = 19
        atpDCriticalViscosity = 20
        atpDBulkModulus = 21
        atpDSatVapTemp = 22
        atpDSatVapPressure = 23
        atpDDegreesSuperheat = 26
        atpDSpecificGravity = 27
        atpDPrandtlNumber = 28
        atpDMolecularWeight = 29
        atpDCriticalPressure = 30
        atpDCriticalTemperature = 31
    End Enum

    'The character that stands for a comma inside a fluid name in a data string
    Friend Const Ascii_21 As Integer = 21

    'GetWindowLong index of the owner window
    Friend Const GWL_HWNDPARENT As Integer = -8

    'The run-time's ChDrive as Fluid.CPVersion needs it: a path with no drive letter (every path under
    'Mono, where the run-time's ChDrive throws for one) leaves the drive as it is
    Friend Sub ChDrive(ByVal Drive As String)
        If Drive Like "[A-Za-z]:*" Then Microsoft.VisualBasic.FileSystem.ChDrive(Drive)
    End Sub

End Module
