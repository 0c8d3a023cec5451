' Names of the pipe-network program that the system properties dialog (SystemPropertiesForm_Fathom) selects on.
Partial Module GlobalMod

    ''' <summary>Limit kinds of CheckParameterMagnitude: 0 lets the limit itself pass, 1 refuses it, any other value skips the check.</summary>
    Friend Const NOTLESSTHAN As Integer = 0
    Friend Const NOMORETHAN As Integer = 0
    Friend Const NOCOMPARISON As Integer = 2

    ''' <summary>CFluid.FluidType of each database of the dialog (the numbers of FluidTypeEnum).</summary>
    Friend Const FLUIDDBAFTSTANDARD As Integer = 0
    Friend Const FLUIDDBUNSPECIFIED As Integer = 1
    Friend Const FLUIDDBTORNEVIA As Integer = 2
    Friend Const FLUIDDBTORNEVIAPUNIT As Integer = 3
    Friend Const FLUIDDBASMESTEAM As Integer = 4
    Friend Const FLUIDDBBAYERLIQUOR As Integer = 5
    Friend Const FLUIDDBREFPROPSINGLE As Integer = 6
    Friend Const FLUIDDBREFPROPMIX As Integer = 7

    ''' <summary>Tornevia phase options (the Tag of the OPT_Phase buttons).</summary>
    Friend Const CP_LIQUID As Integer = 0
    Friend Const CP_GAS As Integer = 1

    ''' <summary>Independent variables of a Tornevia fluid.</summary>
    Friend Const VAR_TEMPERATURE As Integer = 0
    Friend Const VAR_PRESSURE As Integer = 1
    Friend Const VAR_NUMBERTYPES As Integer = 2

    ''' <summary>Property variation options (the Tag of the OPT_PropertyVariation buttons).</summary>
    Friend Const VAR_CONST As Integer = 0
    Friend Const VAR_VARY As Integer = 1
    Friend Const VAR_HT As Integer = 2
    Friend Const VAR_HTMULTIFLUID As Integer = 3

    ''' <summary>CViscosityModel.ViscosityModel.</summary>
    Friend Const VISC_MODEL_NEWTONIAN As Integer = 0
    Friend Const VISC_MODEL_NSLPOWER As Integer = 1
    Friend Const VISC_MODEL_BECHINGHAM As Integer = 2
    Friend Const VISC_MODEL_ELLIS As Integer = 3
    Friend Const VISC_MODEL_NSLTABLE As Integer = 4
    Friend Const VISC_MODEL_SLURRY As Integer = 5
    Friend Const VISC_MODEL_COMBINED As Integer = 6

    ''' <summary>Indices into CViscosityModel.ViscosityConstant of the NSL power law.</summary>
    Friend Const NSL_POWER_COEFFICIENT As Integer = 0
    Friend Const NSL_POWER_EXPONENT As Integer = 1

    ''' <summary>CViscosityModel.NSLDataUsed with no rheological data.</summary>
    Friend Const dNSLRheology_None As Integer = 0
    Friend Const WARNING_UNDEFINED_LONG As Integer = -999999

    ''' <summary>Header rows of a raw data grid (title and units).</summary>
    Friend Const RAWDATA_HEADER_ROWS As Integer = 1

    ''' <summary>SystemData.FractionUnitsType (the Tag of the mixture fraction basis buttons).</summary>
    Friend Const FRACTIONTYPE_MOLE As Integer = 0
    Friend Const FRACTIONTYPE_MASS As Integer = 1

    ''' <summary>What the dialog is opened for (mvarFormUsageType).</summary>
    Friend Const FRMUSETYPEFUNC As Integer = 1
    Friend Const FRMFLOWTYPE As Integer = 2
    Friend Const formtypeGroupFluid As Integer = 3

    ''' <summary>The Bayer liquor (Jalbelia) features of the dialog; off unless the program turns them on.</summary>
    Friend EnableJalbeliaFeatures As Boolean

    ''' <summary>Adds a node with the key Key (kept in Name and Tag) under the node keyed ParentKey, or at the root when ParentKey is empty.</summary>
    Friend Function AddNodeToTreeView(ByVal Tree As TreeView, ByVal ParentKey As String, ByVal Key As String, ByVal Text As String, Optional ByVal ImageIndex As Integer = -1, Optional ByVal SelectedImage As Object = Nothing) As TreeNode
        Dim Nodes As TreeNodeCollection = Tree.Nodes
        If ParentKey <> "" Then
            Dim Found() As TreeNode = Tree.Nodes.Find(ParentKey, True)
            If Found.Length > 0 Then Nodes = Found(0).Nodes
        End If
        AddNodeToTreeView = Nodes.Add(Key, Text)
        AddNodeToTreeView.Tag = Key
        If ImageIndex >= 0 Then AddNodeToTreeView.ImageIndex = ImageIndex
    End Function

    Friend Enum slrSlurryTypeEnum
        slurrytypeNotSet
        slurrytypeSimple
        slurrytypeAdvanved
    End Enum

    Friend Enum fluidIndependentVariableEnum
        fluidIVTemperature
        fluidIVEnthalpy
        fluidIVQuality
    End Enum

    ''' <summary>The fluid lists of the standard database.</summary>
    Friend Enum fluidtypeEnum
        fluidtypePure
        fluidtypeCustom
        fluidtypeSteam
        fluidtypeREFPROPGases
        fluidtypeREFPROPRefrigerants
    End Enum

End Module

''' <summary>The database the dialog's option buttons choose (GetFluidTypeFromForm), in CFluid.FluidType numbers.</summary>
Friend Enum WorkingFluidType
    fluidAFTStandard = 0
    fluidNone = 1
    fluidTornevia = 2
    fluidAFTSteam = 4
    fluidAFTBayerLiquor = 5
    fluidPure = 6
    fluidMixture = 7
    fluidTorneviaOrASP = 8
End Enum

''' <summary>The database of a fluid list.</summary>
Friend Enum FluidDatabaseType
    eDatabaseType_Custom = 0
    eDatabaseType_UserSpecified = 1
    eDatabaseType_Tornevia = 2
    eDatabaseType_BuiltInTornevia = 3
    eDatabaseType_BayerLiquor = 5
    eDatabaseType_RefProp = 6
    eDatabaseType_SimFluid = 9
End Enum

Friend Enum FluidType
    eUserDefined = 1
    eBayerLiquor = 5
End Enum

Friend Enum viscositymodelTypeEnum
    viscmodelNotSet = -1
    viscmodelConstant = 0
    viscmodelNSL = 1
    viscmodelPower = 2
    viscmodelPowerLaw = 3
    viscmodelNSLSimple = 4
    viscmodelNSLScaleUp = 5
    viscmodelCAF = 6
    viscmodelLMH = 7
End Enum

Friend Enum VISCOSITYMODEL
    Slurry_Baroczy_Constant_User = 8
End Enum

''' <summary>SystemData.PropertyVariation (the Tag of the OPT_PropertyVariation buttons).</summary>
Friend Enum fluidVariablePropertiesEnum
    fluidVariablePropertiesConstant = 0
    fluidVariablePropertiesVariable = 1
    fluidVariablePropertiesHeatTransfer = 2
    fluidVariablePropertiesHeatTransferMultiFluid = 3
End Enum

''' <summary>SystemData.KCorrectForNonnewtonianMethod.</summary>
Friend Enum kcorrectTypeEnum
    kcorrectNone
    kcorrectPipeFriction
    kcorrectATKF
End Enum

Friend Enum ATKFMethodEnum
    atkfOriginal
    atkfImproved
End Enum

Friend Enum formUsageTypeEnum
    forminitialLoad
    formaddPipeLoad
    formChangeFluidLoad
End Enum

Friend Enum StateVariableEnum
    StateTemperature
End Enum

Friend Enum ParameterIDs
    SolidDensity
    SolidsBulkModulus
    SolidSizeDistSizingCoeff
End Enum

''' <summary>The data groups that "same as parent" copies from the parent scenario.</summary>
Friend Enum GUIPROPDATAGRIDS
    dtFluidData
    dtViscosityModelData
    dtSystemData
    dtSolidsData
End Enum

Friend Enum BoolState
    boolFalse
    boolTrue
End Enum

Friend Enum YES_NOEnum
    NO
    YES
End Enum

Partial Friend Class CFluid
    ''' <summary>Where a fluid's density comes from, in the numbers of the dialog's database choice.</summary>
    Friend Enum DENSITYSOURCEEnum
        densitysourceDatabaseDensity = 0
        densitysourceUserSpecifiedDensity = 1
        densitysourceTorneviaDensity = 2
    End Enum
End Class
