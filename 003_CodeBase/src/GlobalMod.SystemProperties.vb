' Names of the pipe-network program that the system properties dialog (SystemPropertiesForm_Fathom) selects on.
Partial Module GlobalMod

    ''' <summary>Limit kinds of CheckParameterMagnitude: 0 lets the limit itself pass, 1 refuses it, any other value skips the check.</summary>
    Friend Const NOTLESSTHAN As Integer = 0
    Friend Const NOMORETHAN As Integer = 0
    Friend Const NOCOMPARISON As Integer = 2

    ''' <summary>CFluid.FluidType of each database of the dialog (the numbers of FluidTypeEnum).</summary>
    Friend Const FLUIDDBAFTSTANDARD As Integer = 1
    Friend Const FLUIDDBUNSPECIFIED As Integer = 0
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
    Friend Const VISC_MODEL_NSLPOWER As Integer = 4
    Friend Const VISC_MODEL_BECHINGHAM As Integer = 2
    Friend Const VISC_MODEL_ELLIS As Integer = 3
    Friend Const VISC_MODEL_NSLTABLE As Integer = 6
    Friend Const VISC_MODEL_SLURRY As Integer = 1
    Friend Const VISC_MODEL_COMBINED As Integer = 7

    ''' <summary>Indices into CViscosityModel.ViscosityConstant of the NSL power law.</summary>
    Friend Const NSL_POWER_COEFFICIENT As Integer = 1
    Friend Const NSL_POWER_EXPONENT As Integer = 2

    ''' <summary>CViscosityModel.NSLDataUsed with no rheological data.</summary>
    Friend Const dNSLRheology_None As Integer = 0
    Friend Const WARNING_UNDEFINED_LONG As Integer = -999999

    ''' <summary>The last header row of a raw data grid (title, parameter, units): its units row.</summary>
    Friend Const RAWDATA_HEADER_ROWS As Integer = 2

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

    ''' <summary>Bit BitNumber (1 is the lowest) of Value: 1 or 0.</summary>
    Friend Function GetBit(ByVal BitNumber As Integer, ByVal Value As Integer) As Integer
        Return (Value >> (BitNumber - 1)) And 1
    End Function

    ''' <summary>Sets bit BitNumber (1 is the lowest) of Value to BitValue (1 or 0).</summary>
    Friend Sub PutBit(ByVal BitValue As Integer, ByVal BitNumber As Integer, ByRef Value As Integer)
        Dim Mask As Integer = 1 << (BitNumber - 1)
        If BitValue <> 0 Then Value = Value Or Mask Else Value = Value And Not Mask
    End Sub

    ''' <summary>Like EnableTextBox: State off greys the list, and disables it too when SetEnable is set.</summary>
    Friend Sub EnableComboBox(ByVal Combo As ComboBox, ByVal State As Boolean, Optional ByVal SetEnable As Boolean = False)
        If State Or SetEnable Then Combo.Enabled = State
        Combo.BackColor = If(State, SystemColors.Window, SystemColors.Control)
    End Sub

    Private Const SystemDataPreferencesSection As String = "System Data Preferences"

    ''' <summary>Writes the laminar and non-Newtonian correction settings of SystemData to the INI file as the user's defaults.</summary>
    Friend Sub Write_INI_SystemDataPreferences()
        With SystemData
            WritePrivateProfileString(SystemDataPreferencesSection, "KCorrectForNonnewtonian", CStr(.KCorrectForNonnewtonian), INI_FileName)
            WritePrivateProfileString(SystemDataPreferencesSection, "KCorrectForNonnewtonianMethod", CStr(.KCorrectForNonnewtonianMethod), INI_FileName)
            WritePrivateProfileString(SystemDataPreferencesSection, "KCorrectForNonnewtonianJctsUsed", CStr(.KCorrectForNonnewtonianJctsUsed), INI_FileName)
            WritePrivateProfileString(SystemDataPreferencesSection, "UseATKFInTurbulent", CStr(CInt(.UseATKFInTurbulent)), INI_FileName)
            WritePrivateProfileString(SystemDataPreferencesSection, "ATKFMethod", CStr(.ATKFMethod), INI_FileName)
        End With
    End Sub

    ''' <summary>Reads the user's default settings back into Data; a key not in the INI file keeps its value.</summary>
    Friend Sub Read_INI_SystemDataPreferences(ByVal Data As CompData.SystemProperties)
        With Data
            .KCorrectForNonnewtonian = CInt(ReadSystemDataPreference("KCorrectForNonnewtonian", .KCorrectForNonnewtonian))
            .KCorrectForNonnewtonianMethod = CInt(ReadSystemDataPreference("KCorrectForNonnewtonianMethod", .KCorrectForNonnewtonianMethod))
            .KCorrectForNonnewtonianJctsUsed = CInt(ReadSystemDataPreference("KCorrectForNonnewtonianJctsUsed", .KCorrectForNonnewtonianJctsUsed))
            .UseATKFInTurbulent = CInt(ReadSystemDataPreference("UseATKFInTurbulent", CInt(.UseATKFInTurbulent))) <> 0
            .ATKFMethod = CInt(ReadSystemDataPreference("ATKFMethod", .ATKFMethod))
        End With
    End Sub

    Private Function ReadSystemDataPreference(ByVal Key As String, ByVal CurrentValue As Integer) As String
        Dim Value As New System.Text.StringBuilder(64)
        GetPrivateProfileString(SystemDataPreferencesSection, Key, CStr(CurrentValue), Value, Value.Capacity, INI_FileName)
        Return Value.ToString()
    End Function

    ''' <summary>Fills the pulp stock list of the Duffy pulp model (CViscosityModel.PulpType is the index).</summary>
    Friend Sub LoadDuffyStockText(ByVal Combo As ComboBox)
        LoadStockText(Combo, {"Unbleached Kraft", "Bleached Kraft", "Sulfite", "Groundwood", "Recycled Fiber"})
    End Sub

    ''' <summary>Fills the pulp stock list of the Burke-Humphries (Bingham) pulp model.</summary>
    Friend Sub LoadBHStockTextIntoCombo(ByVal Combo As ComboBox)
        LoadStockText(Combo, {"Softwood Kraft", "Hardwood Kraft", "Mechanical Pulp", "Recycled Fiber"})
    End Sub

    Private Sub LoadStockText(ByVal Combo As ComboBox, ByVal Stocks() As String)
        Combo.DataSource = Nothing
        Combo.Items.Clear()
        Combo.Items.AddRange(Stocks)
    End Sub

    ''' <summary>Shows only the selected page of a tab control: the others are disabled.</summary>
    Friend Sub DisableTabs(ByVal Tab As RENVEVIATab)
        For Each Page As DevExpress.XtraTab.XtraTabPage In Tab.TabPages
            Page.Enabled = Page Is Tab.SelectedTabPage
        Next
    End Sub

    ''' <summary>Kinds of property variation that fix the properties (FRM_Constant's option Tags).</summary>
    Friend Const CONSTANT_ALL As Integer = 0
    Friend Const CONSTANT_NONE As Integer = 1
    Friend Const CONSTANT_MASSENERGY As Integer = 2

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

    ''' <summary>The fluid lists of the standard database, in the numbers of GetFluidTypeFromForm (WorkingFluidType) that TXT_Pressure_Leave selects on.</summary>
    Friend Enum fluidtypeEnum
        fluidtypePure = 6
        fluidtypeCustom = 7
        fluidtypeSteam = 4
        fluidtypeREFPROPGases = 2
        fluidtypeREFPROPRefrigerants = 3
    End Enum

End Module

''' <summary>The database the dialog's option buttons choose (GetFluidTypeFromForm), in CFluid.FluidType numbers.</summary>
Partial Public Module CompData

    ''' <summary>By default the non-Newtonian correction applies to every junction type of the list (types 1 to 29).</summary>
    Friend Function GetNonNewtonianJctApplyDefault() As Integer
        Return (1 << ArrowAPI.GlobalDeclarationsJunctionTypeEnum.MaxJctType) - 1
    End Function

    Partial Friend Structure SystemProperties
        ''' <summary>The sub-zero density of the ambient pressure in lbm/ft3, set when the dialog's data are accepted.</summary>
        Public AmbientPressSubZeroDenity_Lbm_p_ft3 As Single
    End Structure

End Module

''' <summary>Unit families of GetConversionFactor (the numbers of LoadUnitsInControl).</summary>
Friend Enum UnitsTypeEnum
    UnitsTypeViscosity = 19
End Enum

''' <summary>The viscosity model a fluid's own measured data give (a Bingham plastic).</summary>
Friend Enum ViscosityKeys
    ViscosityModelMeasured = viscModelConsts.viscBingham
End Enum

Partial Friend Class CViscosityModel
    Friend Function GetViscText(ByVal Key As Integer) As String
        If Key = ViscosityKeys.ViscosityModelMeasured Then Return "Bingham Plastic (measured)"
        Return ViscModelText(Key)
    End Function
End Class

Partial Module PIPEMod

    Friend ReadOnly ViscModelText() As String = {"Newtonian", "Pulp Stock", "Burke-Humphries Stock", "Power Law", "Bingham Plastic", "Wilson-Addie-Clift", "Scaled Data", "SRC Two Layer"}

    ''' <summary>Lists the viscosity models in their order (the value of each is its number, so the list index is the model); AllModels adds the settling slurry models.</summary>
    Friend Sub Load_ViscModel_Text(ByVal Combo As AFTComboBox, ByVal AllModels As Boolean)
        Dim Model As Integer
        With Combo
            .BindStart()
            For Model = viscModelConsts.viscNewtonian To viscModelConsts.viscSRC2Layer
                If AllModels OrElse (Model <> viscModelConsts.viscWilsonAddieClift And Model <> viscModelConsts.viscSRC2Layer) Then .AFTListAdd(ViscModelText(Model), Model)
            Next
            .BindEnd()
        End With
    End Sub

End Module

Friend Enum WorkingFluidType
    fluidNone = 0
    fluidAFTStandard = 1
    fluidTornevia = 2
    fluidTorneviaOrASP = 3
    fluidAFTSteam = 4
    fluidAFTBayerLiquor = 5
    fluidPure = 6
    fluidMixture = 7
End Enum

''' <summary>The database of a fluid list.</summary>
Friend Enum FluidDatabaseType
    eDatabaseType_UserSpecified = 0
    eDatabaseType_Custom = 1
    eDatabaseType_BuiltInTornevia = 2
    eDatabaseType_Tornevia = 3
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
    viscmodelNSL = 6
    viscmodelPower = 3
    viscmodelPowerLaw = 4
    viscmodelNSLSimple = 7
    viscmodelNSLScaleUp = 5
    viscmodelCAF = 1
    viscmodelLMH = 2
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

''' <summary>The system dialog's uses as its usage type holds them: the system (the file's initial load), a pipe, a group.</summary>
Friend Enum formUsageTypeEnum
    forminitialLoad = 1
    formaddPipeLoad = 2
    formChangeFluidLoad = 3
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

''' <summary>Whether a fluid's table data holds heat transfer properties (SystemData.HeatXferAvailable).</summary>
Friend Enum TableCurve
    HT_NotApplicable = 0
    HT_Applicable = 1
End Enum

''' <summary>What a fluid is made of (CFluid.FluidType of a mixture, a slurry or a Bayer liquor).</summary>
Friend Enum fcFluidType
    ftMixture = 3
    ftSlurry = 9
    ftBayerLiquor = 5
End Enum

''' <summary>Where the NSL scale-up data of a fluid come from (CFluid.NSLScaleDataUsed).</summary>
Friend Enum ScaleUpDataUsed
    dataNotUsed = 0
    datafromRheological = 1
End Enum

Friend Enum FormUsage
    eFluidModel = 4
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
        densitysourceUserSpecifiedDensity = 0
        densitysourceDatabaseDensity = 1
        densitysourceTorneviaDensity = 2
    End Enum
End Class

''' <summary>The independent variable of a custom fluid's property data (CFluid.IndependentVariableType).</summary>
Friend Class clsIndepPropForm
    Friend Enum independentVariableEnum
        Temperature = 0
        Concentration = 1
        Composition = 2
    End Enum
End Class
