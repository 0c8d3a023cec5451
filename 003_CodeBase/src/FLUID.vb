' Collects the fluid helpers used by the model setup and the solver. SteamCalcProp solves one
' property from two known ones through CalcASME97Props, then can adjust the result for added
' solids. LoadTorneviaFluidsFromDisk fills the shared TorneviaFluid array from two random-access
' files. List items are keyed by MixKey strings, which SysPropGetIR and SysPropGetMixNum parse
' back. Project fluids in SystemData are looked up, compared and removed here by swapping with the
' last slot, which keeps PipeObj fluid indices in step. Other functions validate slurry and
' scale-up input, detect edits, and map enum values to display text and back.
Option Strict Off
Option Explicit On

Partial Friend Module FLUID

    ''' <summary>
    ''' SteamCalcProp converts these numeric values to strings and back before it hands them to
    ''' CalcASME97Props, so the numbers themselves are what the calculator receives.
    ''' </summary>
    Friend Enum stmcalcPropEnum
        stmcalcPressure = 1
        stmcalcTemperature = 2
        stmcalcEnthalpy = 3
        stmcalcDensity = 4
        stmcalcSpecificVolume = 5
        stmcalcEntropy = 6
        stmcalcInternalEnergy = 7
        stmcalcQuality = 8
        stmcalcSaturatedLiquid = 9
        stmcalcSaturatedVapor = 10
        ''' <summary>
        ''' stmcalcInputMax has the same value as stmcalcDensity, and stmcalcMax has the same value
        ''' as stmcalcBulkModulus, so a Select Case on one of them also matches the other.
        ''' </summary>
        stmcalcInputMax = 4
        stmcalcPhase = 11
        stmcalcThermalConductivity = 12
        stmcalcViscosity = 13
        stmcalcCp = 14
        stmcalcCv = 15
        stmcalcSonicVelocity = 16
        stmcalcGamma = 17
        stmcalcBulkModulus = 18
        stmcalcMax = 18
    End Enum

    ''' <summary>
    ''' SteamCalcProp picks one of these from its ForceToPhase argument or from
    ''' SystemData.TorneviaPhase, then passes it to CalcASME97Props to restrict the phase of the
    ''' solution.
    ''' </summary>
    Friend Enum allowphaseEnum
        allowphaseAny = 0
        allowphaseLiquidOnly = 1
        allowphaseVaporOnly = 2
    End Enum


    ''' <summary>
    ''' Count of usable slots in TorneviaFluid. LoadTorneviaFluidsFromDisk sets it to a fixed size
    ''' before reading, and back to 0 when either data file cannot be opened.
    ''' </summary>
    Friend NumTorneviaFluids As Integer
    ''' <summary>
    ''' After ReDim its index runs from 0 to NumTorneviaFluids, and the loader fills only 1 upward.
    ''' Slot 0, and any slot whose status word is not 1, keeps its default Nothing fields.
    ''' </summary>
    Friend TorneviaFluid() As TorneviaDiskFluidInfo
    ''' <summary>
    ''' Built by LoadTorneviaFluidsFromDisk from the current gTorneviaPath directory, and kept so
    ''' that later debug output and error text can name the file.
    ''' </summary>
    Private CPConstantsFilename As String
    Private CPFluidInfoFilename As String

    ''' <summary>
    ''' MixKey and SysPropFluidType use the CPFLUID_* values as the key-type codes. The RPFLUID_*
    ''' set has the same numbers, so the two sets can be mixed without changing the codes.
    ''' </summary>
    Friend Const CPFLUID_PURE As Integer = 0
    Friend Const CPFLUID_MIX_PARENT As Integer = 1
    Friend Const CPFLUID_MIX_CHILD As Integer = 2
    Friend Const RPFLUID_PURE As Integer = 0
    Friend Const RPFLUID_MIX_PARENT As Integer = 1
    Friend Const RPFLUID_MIX_CHILD As Integer = 2


    ''' <summary>
    ''' Holds one database fluid. Each field is decoded from one 40-byte record as ASCII and
    ''' trimmed. A blank synonym is replaced with "-".
    ''' </summary>
    Structure TorneviaDiskFluidInfo
        Dim Name As String
        Dim Formula As String
        Dim Synonym1 As String
        Dim Synonym2 As String
        Dim FluidStructure As String
    End Structure

    ''' <summary>
    ''' Scans project fluids 1 to NumberOfProjectFluids and stops at the first one that has solids
    ''' added. With no project fluids the loop does not run, so the result is False.
    ''' </summary>
    Friend Function SolidsExistInModel() As Boolean
        Dim i As Integer
        Dim LocalValue As Boolean

        LocalValue = False
        For i = 1 To SystemData.NumberOfProjectFluids
            If SystemData.ProjectFluid(i).NumSolidsAdded > 0 Then
                LocalValue = True
                Exit For
            End If
        Next i

        SolidsExistInModel = LocalValue
    End Function

    'Checks if the fluid is in link_fluids list imported from the selected tornevia mixture file.
    'and also there should not be more than one fluid with the same Ir Value in the selected
    'tornevia mixture file.
    Public Function IsFluidInTorneviaList(ByRef ListView1 As ListView, ByRef FluidIR As Long, Optional ByRef FluidAlias As String = "") As Boolean
        ' Matches by the IR parsed from each item's Name key, not by its text. Every match
        ' overwrites FluidAlias, so with several matches the alias comes from the last one. No
        ' match shows the import message, returns False and leaves FluidAlias unchanged.
        Dim FoundCount As Integer = 0
        ' When EXE_Mode is set, a runtime error skips the failing statement and execution goes on
        ' with the next one.
        If EXE_Mode Then On Error Resume Next

        Dim SRF As New SearchResultsForm
        With ListView1
            For i = 0 To .Items.Count - 1

                ' SysPropGetIR returns 0 for a key of six characters or fewer, so such items can
                ' match only a FluidIR of 0.
                If SysPropGetIR(.Items.Item(i).Name) = FluidIR Then
                    FluidAlias = .Items.Item(i).Text.Trim()
                    FoundCount += 1
                End If

            Next
        End With

        If FoundCount > 0 Then
            Return True
        Else

            ShowMessage("Unable to import the selected Tornevia mixture file. One or more of the Tornevia mixture components are unavailable in " + AFTAppName + ".", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Each pipe refreshes its own solid data. The loop runs only when a slurry mode is active, so
    ''' without one the pipes keep whatever solid information they already hold.
    ''' </summary>
    Friend Sub SetSolidInformationInPipes()
        If SlurryMode() <> slurrymodeEnum.slurrymodeNone Then
            For PipeIndex = 1 To MaxPipeIndex
                PipeObj(PipeIndex).SetSolidInformation()
            Next PipeIndex
        End If
    End Sub

    ''' <summary>
    ''' Known values must already be in the fixed units that GetAppUnitsForStmCalc gives (psia, deg.
    ''' R, Btu/lbm and so on), because those unit strings are passed along with the values. On
    ''' success the result is SolvedProp(1). On failure SolverError is set and the function returns
    ''' its default of 0.
    ''' </summary>
    Friend Function SteamCalcProp(ByRef KnownPropType1 As stmcalcPropEnum, ByRef KnownPropType2 As stmcalcPropEnum, ByRef FindPropType As stmcalcPropEnum, ByRef KnownProp1 As Double, ByRef KnownProp2 As Double, Optional ByRef ForceToPhase As Integer = -1, Optional ByRef IncludeSolids As Boolean = True, Optional ByRef FluidIndex As Object = 1) As Double
        Dim KnownPropType(1) As Integer
        Dim SolvedProp(1) As Double
        Dim AppUnit(2) As String

        AppUnit(1) = GetAppUnitsForStmCalc((KnownPropType1))
        AppUnit(2) = GetAppUnitsForStmCalc((KnownPropType2))
        ' Slot 1 of KnownPropType carries the property to solve for, and CalcASME97Props writes
        ' the answer into SolvedProp(1), which is read back below.
        KnownPropType(2 - 1) = CInteger(CStr(FindPropType), False)

        Dim CDefinedPhase As allowphaseEnum
        ' The default of -1 follows the project phase: a saturated-liquid project solves liquid
        ' only, and any other project phase solves vapor only. An explicit saturated liquid or
        ' vapor forces that side, and any other explicit value allows any phase.
        If ForceToPhase = -1 Then
            If (SystemData.TorneviaPhase = phaseEnum.phaseSaturatedLiquid) Then
                CDefinedPhase = allowphaseEnum.allowphaseLiquidOnly
            Else
                CDefinedPhase = allowphaseEnum.allowphaseVaporOnly
            End If
        ElseIf ForceToPhase = phaseEnum.phaseSaturatedLiquid Then
            CDefinedPhase = allowphaseEnum.allowphaseLiquidOnly
        ElseIf ForceToPhase = phaseEnum.phaseSaturatedVapor Then
            CDefinedPhase = allowphaseEnum.allowphaseVaporOnly
        Else
            CDefinedPhase = allowphaseEnum.allowphaseAny
        End If

        Dim SaveResult As Integer
        ' SaveResult is filled by the call as a status code, and a nonzero value is treated as
        ' failure.
        CalcASME97Props(CInteger(CStr(KnownPropType1), False), KnownProp1, AppUnit(1), CInteger(CStr(KnownPropType2), False), KnownProp2, AppUnit(2), 1, KnownPropType, SolvedProp, CDefinedPhase, SaveResult)

        If SaveResult <> 0 Then
            SolverError = SolverErrorEnum.STMCALC_ERROR
        Else
            'This code added for development of RENVEVIA Tornevia solids
            If SSLEnabled And IncludeSolids And (FluidIndex > 0) Then
                Dim TempPropValue As Double
                Dim TempUnits As String
                ' The solid correction needs a temperature. It is taken from whichever known input
                ' is temperature. For example, with pressure and enthalpy known it falls back to
                ' 529.67 deg. R, which is 70 deg. F plus 459.67.
                If KnownPropType1 = stmcalcPropEnum.stmcalcTemperature Then
                    TempPropValue = KnownProp1
                    TempUnits = AppUnit(1)
                ElseIf KnownPropType2 = stmcalcPropEnum.stmcalcTemperature Then
                    TempPropValue = KnownProp2
                    TempUnits = AppUnit(2)
                Else
                    TempPropValue = 529.6700000000001 ' 70 deg. F
                    TempUnits = GetAppUnitsForStmCalc((stmcalcPropEnum.stmcalcTemperature))
                End If
                ' Only density, viscosity, Cp and thermal conductivity are corrected for solids.
                ' Any other property requested returns the fluid-only value unchanged.
                Select Case FindPropType
                    Case stmcalcPropEnum.stmcalcDensity
                        SolvedProp(1) = SystemData.ProjectFluid(FluidIndex).GetSolidEffect(fluidPropertyTypeEnum.fluidPropertyDensity, SolvedProp(1), GetAppUnitsForStmCalc((stmcalcPropEnum.stmcalcDensity)), TempPropValue, TempUnits)
                    Case stmcalcPropEnum.stmcalcViscosity
                        SolvedProp(1) = SystemData.ProjectFluid(FluidIndex).GetSolidEffect(fluidPropertyTypeEnum.fluidPropertyViscosity, SolvedProp(1), GetAppUnitsForStmCalc((stmcalcPropEnum.stmcalcViscosity)), TempPropValue, TempUnits)
                    Case stmcalcPropEnum.stmcalcCp
                        SolvedProp(1) = SystemData.ProjectFluid(FluidIndex).GetSolidEffect(fluidPropertyTypeEnum.fluidPropertySpecificHeat, SolvedProp(1), GetAppUnitsForStmCalc((stmcalcPropEnum.stmcalcCp)), TempPropValue, TempUnits)
                    Case stmcalcPropEnum.stmcalcThermalConductivity
                        SolvedProp(1) = SystemData.ProjectFluid(FluidIndex).GetSolidEffect(fluidPropertyTypeEnum.fluidPropertyConductivity, SolvedProp(1), GetAppUnitsForStmCalc((stmcalcPropEnum.stmcalcThermalConductivity)), TempPropValue, TempUnits)
                End Select
            End If
            SteamCalcProp = SolvedProp(1)
        End If

    End Function

    ''' <summary>
    ''' Property types with no case here (specific volume, entropy, internal energy, quality, phase,
    ''' bulk modulus) leave TmpString unassigned, so the function returns Nothing for them. Cp and
    ''' Cv share one unit string.
    ''' </summary>
    Friend Function GetAppUnitsForStmCalc(ByRef UnitType As stmcalcPropEnum) As String
        Dim TmpString As String
        Select Case UnitType
            Case stmcalcPropEnum.stmcalcPressure : TmpString = "psia"
            Case stmcalcPropEnum.stmcalcTemperature : TmpString = "deg. R"
            Case stmcalcPropEnum.stmcalcEnthalpy : TmpString = "Btu/lbm"
            Case stmcalcPropEnum.stmcalcDensity : TmpString = "lbm/ft3"
            Case stmcalcPropEnum.stmcalcThermalConductivity : TmpString = "Btu/hr-ft-R"
            Case stmcalcPropEnum.stmcalcViscosity : TmpString = "lbm/s-ft"
            Case stmcalcPropEnum.stmcalcCp : TmpString = "Btu/lbm-R"
            Case stmcalcPropEnum.stmcalcCv : TmpString = "Btu/lbm-R"
            Case stmcalcPropEnum.stmcalcSonicVelocity : TmpString = "ft/sec"
            Case stmcalcPropEnum.stmcalcGamma : TmpString = "None"
            Case stmcalcPropEnum.stmcalcSaturatedLiquid, stmcalcPropEnum.stmcalcSaturatedVapor : TmpString = "None"
        End Select

        GetAppUnitsForStmCalc = TmpString

    End Function

    ''' <summary>
    ''' Reads the version string from the given file and accepts it only if it matches
    ''' TorneviaVersionRequired under the rule below. On a mismatch it shows a message before
    ''' returning False.
    ''' </summary>
    Friend Function CheckTorneviaVersion(ByRef CPVerFilePath As String) As Boolean
        Dim CPVerFromFile As String
        CPVerFromFile = GetCPVersionFromFile(CPVerFilePath)

        Dim MajorVerFromFile As Integer
        ' Only the first character is taken as the major number, so the parse assumes a
        ' single-digit major part.
        If Not (String.IsNullOrEmpty(CPVerFromFile)) AndAlso (CPVerFromFile.Length >= 1) Then
            MajorVerFromFile = CInteger(CPVerFromFile.Substring(0, 1), False)
        End If

        Dim MinorVerFromFile As Integer
        ' The third character is taken as the minor number, which skips the separator in the
        ' second position. A string shorter than three characters gives a minor of 0.
        If Not (String.IsNullOrEmpty(CPVerFromFile)) AndAlso (CPVerFromFile.Length >= 3) Then
            MinorVerFromFile = CInteger(CPVerFromFile.Substring(2, 1), False)
        Else
            MinorVerFromFile = 0
        End If

        Dim MajorVerRequired As Integer
        ' The required version string is parsed the same way as the file's, so both sides are
        ' compared digit by digit.
        If Not (String.IsNullOrEmpty(TorneviaVersionRequired)) AndAlso (TorneviaVersionRequired.Length >= 1) Then
            MajorVerRequired = CInteger(TorneviaVersionRequired.Substring(0, 1), False)
        End If

        Dim MinorVerRequired As Integer
        If Not (String.IsNullOrEmpty(TorneviaVersionRequired)) AndAlso (TorneviaVersionRequired.Length >= 3) Then
            MinorVerRequired = CInteger(TorneviaVersionRequired.Substring(2, 1), False)
        Else
            MinorVerRequired = 0
        End If

        Dim versionOfCPDatabase As Boolean

        ' The major numbers must be equal and the installed minor must be at least the required
        ' one. A higher installed minor passes, while a higher installed major still fails.
        If Not (MajorVerFromFile = MajorVerRequired) Then
            versionOfCPDatabase = False
        ElseIf (MinorVerFromFile < MinorVerRequired) Then
            versionOfCPDatabase = False
        Else
            versionOfCPDatabase = True
        End If

        'Report error if it's not a valid version of Tornevia database.
        If (Not versionOfCPDatabase) Then
            Dim errorMessage As String
            ' A result of "0" or an empty string is read as missing data files, not as a version
            ' mismatch.
            If CPVerFromFile = "0" Or String.IsNullOrEmpty(CPVerFromFile) Then
                errorMessage = "Cannot find the Tornevia data files. Please check the path listed for 'TorneviaDataPath' in the 'control.renvevia' file and restart " + AFTAppName + "."
            Else
                errorMessage = AFTAppName + " cannot work with the version of Tornevia database currently installed."
                errorMessage = errorMessage + vbCrLf + vbCrLf + "Required version: " + TorneviaVersionRequired
                errorMessage = errorMessage + vbCrLf + "Installed version: " + CPVerFromFile
                ' Both full strings are compared as numbers only to pick the advice. An installed
                ' database newer than required asks for a newer application; otherwise it asks for
                ' a newer database.
                If CSingle(CPVerFromFile, False, False) > CSingle(TorneviaVersionRequired, False, False) Then
                    errorMessage = errorMessage + vbCrLf + vbCrLf + "Please install an updated version of " + AFTAppName + "."
                Else
                    errorMessage = errorMessage + vbCrLf + vbCrLf + "Please install an updated version of Tornevia Property Database which can be downloaded from RENVEVIA's website."
                End If
            End If

            ShowMessage(errorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, 608, MessageBoxDefaultButton.Button1, Nothing)

        End If

        CheckTorneviaVersion = versionOfCPDatabase

    End Function

    ''' <summary>
    ''' For any database source other than the two listed, Exit Function returns the default False.
    ''' Otherwise the result is True as soon as one project fluid lists at least one mixture
    ''' component.
    ''' </summary>
    Friend Function FluidMixturesExistInModel() As Boolean
        Dim LocalValue As Boolean
        LocalValue = False
        If (SystemData.DatabaseSource <> DatabaseEnum.Tornevia) And (SystemData.DatabaseSource <> DatabaseEnum.REFPROP) Then Exit Function

        For I As Integer = 1 To SystemData.NumberOfProjectFluids
            Dim LocalFluid As CFluid = SystemData.ProjectFluid(I)
            If LocalFluid.CPNumFluidsInMixture > 0 Then LocalValue = True : Exit For
        Next I

        Return LocalValue

    End Function

    ''' <summary>
    ''' Returns the 1-based project slot whose FluidName and FluidType both match, or 0 when none
    ''' does. With a pipe index given and variable properties on, the pipe's current fluid slot is
    ''' checked first.
    ''' </summary>
    Friend Function FindProjectFluidIndex(ByRef LocalUDT As SystemProperties,
                                        ByRef FluidName As String,
                                        ByRef FluidType As Integer,
                                        Optional ByRef PipeIndex As Integer = 0) As Integer
        ' When EXE_Mode is set, errors, for example from a pipe fluid index outside the array, are
        ' skipped and execution goes on.
        If EXE_Mode Then On Error Resume Next
        Dim I, PipeFluidIndex As Integer
        Dim LocalValue As Integer = 0

        ' In settling-slurry mode with variable properties, the pipe's own slot is preferred. When
        ' more than one slot has the same name and type, this keeps the pipe on its slot instead
        ' of the lowest-numbered match found by the loop below.
        If IsSettlingSlurryMode() And (LocalUDT.VariableProperties = 1) And (PipeIndex > 0) Then
            PipeFluidIndex = PipeObj(PipeIndex).FluidIndex
            If (FluidName = LocalUDT.ProjectFluid(PipeFluidIndex).FluidName) And
                (FluidType = LocalUDT.ProjectFluid(PipeFluidIndex).FluidType) Then

                LocalValue = PipeFluidIndex
                Return LocalValue ' If the fluid is already present with same name and type,
                ' and is being reused then skip the name comparison of the project fluids with the
                ' current fluid. This can happen with the viscosity mixture equation.
            End If
        End If

        ' The same shortcut applies in any slurry mode when the pipe uses the viscosity mixture
        ' equation.
        If (PipeIndex > 0) And (LocalUDT.VariableProperties = 1) Then
            If (PipeObj(PipeIndex).ViscosityData.ViscosityModel = ViscIndex.viscosityMixtureEquation) Then
                PipeFluidIndex = PipeObj(PipeIndex).FluidIndex
                If (FluidName = LocalUDT.ProjectFluid(PipeFluidIndex).FluidName) And
                    (FluidType = LocalUDT.ProjectFluid(PipeFluidIndex).FluidType) Then

                    LocalValue = PipeFluidIndex
                    Return LocalValue ' If the fluid is already present with same name and type,
                    ' and is being reused then skip the name comparison of the project fluids with the
                    ' current fluid. This can happen with the viscosity mixture equation.
                End If
            End If
        End If

        ' Linear search, so when slots repeat a name and type, the lowest index wins.
        For I = 1 To LocalUDT.NumberOfProjectFluids
            If (FluidName = LocalUDT.ProjectFluid(I).FluidName) And
                (FluidType = LocalUDT.ProjectFluid(I).FluidType) Then

                LocalValue = I
                Return LocalValue
            End If
        Next I

        Return LocalValue

    End Function

    ''' <summary>
    ''' CheckUnitsAndValues starts True and each failed check sets it False, with nothing setting it
    ''' back. So every check runs and any single failure makes the result False.
    ''' IsFluidAllDefinedValue is never returned; it only gates the slurry particle checks further
    ''' down.
    ''' </summary>
    Friend Function IsFluidAllDefined() As Boolean
        Dim CheckUnitsAndValues As Boolean
        Dim IsFluidAllDefinedValue As Boolean
        Dim LocalSolidDensity As Single

        CheckUnitsAndValues = True
        IsFluidAllDefinedValue = False

        If Not UnitsExist(SystemData.DensityUnits) Then CheckUnitsAndValues = False
        ' Density and viscosity must be strictly positive, while ambient pressure and gravity may
        ' be zero.
        If SystemData.Density <= 0.0# Then CheckUnitsAndValues = False

        If Not UnitsExist(SystemData.ViscosityUnits) Then CheckUnitsAndValues = False
        If SystemData.Viscosity <= 0.0# Then CheckUnitsAndValues = False

        ' Each ambient-pressure mode checks only its own inputs, and the table mode checks units
        ' only. A mode not listed here adds no check.
        Select Case SystemData.AmbientPressureVariation
            Case AmbientPressureVariationEnum.ConstantPressure
                If Not UnitsExist(SystemData.AmbientPressureUnits) Then CheckUnitsAndValues = False
                If SystemData.AmbientPressure < 0.0# Then CheckUnitsAndValues = False
            Case AmbientPressureVariationEnum.SubZeroDensity
                If Not UnitsExist(SystemData.AmbientPressureUnits) Then CheckUnitsAndValues = False
                If SystemData.AmbientPressure < 0.0# Then CheckUnitsAndValues = False
                If Not UnitsExist(SystemData.AmbientPressSubZeroDensityUnits) Then CheckUnitsAndValues = False
                If SystemData.AmbientPressSubZeroDensity <= 0.0# Then CheckUnitsAndValues = False
            Case AmbientPressureVariationEnum.UseTable
                If Not UnitsExist(SystemData.AmbientPressureTable.XUnits) Then CheckUnitsAndValues = False
                If Not UnitsExist(SystemData.AmbientPressureTable.YUnits(1)) Then CheckUnitsAndValues = False
        End Select
        If SystemData.Gravity < 0.0# Then CheckUnitsAndValues = False

        With SystemData.ViscosityData
            Select Case .ViscosityModel
                ' Only the constant-viscosity model sets IsFluidAllDefinedValue. That skips the
                ' d50, d85, exponent, VoVs and Mu_s checks in the slurry block.
                Case ViscIndex.viscosityConstant : IsFluidAllDefinedValue = True
                ' Power-law and Arrhenius need coefficient 0 to be positive. Bingham and Herschel
                ' also need coefficient 1 to be positive, and RBA has no check.
                Case ViscIndex.viscosityPowerLaw 'Don't need to check units here
                    If .GetValue(0) <= 0.0# Then CheckUnitsAndValues = False
                Case ViscIndex.viscosityNewtonianArrhenius
                    If .GetValue(0) <= 0.0# Then CheckUnitsAndValues = False
                Case ViscIndex.viscosityBinghamPlastic
                    If .GetValue(0) <= 0.0# Then CheckUnitsAndValues = False
                    If .GetValue(1) <= 0.0# Then CheckUnitsAndValues = False
                Case ViscIndex.viscosityHerschel
                    If .GetValue(0) <= 0.0# Then CheckUnitsAndValues = False
                    If .GetValue(1) <= 0.0# Then CheckUnitsAndValues = False
                Case ViscIndex.viscosityRBA 'Don't need to check units here
                Case ViscIndex.viscosityMixtureEquation 'Don't need to check units here
                    ' The mixture equation uses the scale-up data of project fluid 1. It needs at
                    ' least two data points and a positive scale ID in feet.
                    If SystemData.ProjectFluid(1).NSLScaleData.NumDataPoints <= 1 Then CheckUnitsAndValues = False
                    If SystemData.ProjectFluid(1).NSLScaleIDFeet <= 0.0# Then CheckUnitsAndValues = False
            End Select
        End With

        ' These checks run in settling-slurry mode only, and only when project fluid 1 has solids
        ' added.
        If IsSettlingSlurryMode Then
            Dim LocalTemperature As Single
            Dim LocalSolids As CSolids
            With SystemData.ProjectFluid(1)
                If .NumSolidsAdded > 0 Then
                    ' The solid density lookup takes deg. C. When temperature units are missing,
                    ' the check fails but 20 deg. C is used so that the density check below can
                    ' still run.
                    If UnitsExist(SystemData.TemperatureUnits) Then
                        LocalTemperature = ConvertTemperature(SystemData.Temperature, SystemData.TemperatureUnits, "deg. C")
                    Else
                        CheckUnitsAndValues = False
                        LocalTemperature = 20.0#
                    End If
                    If .SolidConcentration <= 0.0# Then CheckUnitsAndValues = False
                    ' A solids-ratio concentration needs no units; every other concentration type
                    ' does.
                    If .SolidConcentrationType <> CFluid.conctypeEnum.conctypeSolidsRatio Then
                        If Not UnitsExist(.SolidConcentrationUnits) Then CheckUnitsAndValues = False
                    End If
                    If .FluidSolidSource = solidsourceEnum.solidsourceDatabase Then
                        If EmptyString(.FluidSolid.SolidName) Then CheckUnitsAndValues = False
                    End If
                    LocalSolids = .FluidSolid
                    LocalSolidDensity = LocalSolids.GetDensityValue(LocalTemperature)
                    If LocalSolidDensity <= 0.0# Then CheckUnitsAndValues = False
                    ' Applies to non-minimal methods when viscosity is not constant: d50 must be
                    ' positive. For an exponent strictly between -1.5 and 0.5, d85 must also be
                    ' positive and at least d50. For example, exponent 0 with d50 0.2 and d85 0.1
                    ' fails, while exponent 1 skips the d85 test.
                    If (SystemData.SlurryCalcMethod <> slurrycalcEnum.slurrycalcMinimal) And Not IsFluidAllDefinedValue Then
                        If LocalSolids.d50 <= 0.0# Then CheckUnitsAndValues = False
                        If LocalSolids.MExponent > -1.5 And LocalSolids.MExponent < 0.5 Then
                            If LocalSolids.d85 <= 0.0# Then CheckUnitsAndValues = False
                            If LocalSolids.d85 < LocalSolids.d50 Then CheckUnitsAndValues = False
                        End If
                    End If
                    If (SystemData.SlurryCalcMethod <> slurrycalcEnum.slurrycalcMinimal) And Not IsFluidAllDefinedValue Then
                        ' Any exponent of 0 or below must also pass NearRealNumbers against -1
                        ' with tolerance 0.99999, so such an exponent is held to that test as well
                        ' as the d85 window.
                        If LocalSolids.MExponent <= 0.0# Then
                            If Not NearRealNumbers(LocalSolids.MExponent, -1.0#, 0.99999) Then CheckUnitsAndValues = False
                        End If
                    End If
                    ' The detailed method rejects a VoVs of exactly 0 or one above 1.
                    If (SystemData.SlurryCalcMethod = slurrycalcEnum.slurrycalcDetailed) And Not IsFluidAllDefinedValue Then
                        If .FluidSolid.VoVs > 1.0# Then CheckUnitsAndValues = False
                        If .FluidSolid.VoVs = 0.0# Then CheckUnitsAndValues = False
                    End If
                    ' A zero Vsm counts as undefined only when units are set for it, so zero with
                    ' no units passes.
                    If (.VsmValue = 0.0#) And UnitsExist(.VsmUnits) Then CheckUnitsAndValues = False
                    ' The minimal method does not check particle sizes; it needs a positive Mu_s
                    ' instead.
                    If (SystemData.SlurryCalcMethod = slurrycalcEnum.slurrycalcMinimal) And Not IsFluidAllDefinedValue Then
                        If .Mu_s <= 0.0# Then CheckUnitsAndValues = False
                    End If
                End If
            End With

        End If

        Return CheckUnitsAndValues

    End Function

    ''' <summary>
    ''' Returns True whenever either fluid is not a mixture, even when both are the same pure fluid.
    ''' For two mixtures it compares the component count, then names and fractions slot by slot. The
    ''' same components in another order, or any fraction that is not exactly equal, count as
    ''' different.
    ''' </summary>
    Friend Function IsMixtureDifferent(ByRef Fluid1 As CFluid, ByRef Fluid2 As CFluid) As Boolean
        ' When EXE_Mode is set, errors skip the failing statement and execution goes on.
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        Dim LocalValue As Boolean

        LocalValue = False
        If (Fluid1.FluidType <> FluidTypeEnum.fluidtypeTorneviaMixture) Or
            (Fluid2.FluidType <> FluidTypeEnum.fluidtypeTorneviaMixture) Then
            LocalValue = True
        Else
            If Fluid1.CPNumFluidsInMixture <> Fluid2.CPNumFluidsInMixture Then
                LocalValue = True
            Else
                For i = 1 To Fluid1.CPNumFluidsInMixture
                    If Fluid1.CPMixture(i).Fluidname <> Fluid2.CPMixture(i).Fluidname Then
                        LocalValue = True
                        Exit For
                    End If
                    If Fluid1.CPMixture(i).MixtureFraction <> Fluid2.CPMixture(i).MixtureFraction Then
                        LocalValue = True
                        Exit For
                    End If
                Next i

            End If
        End If

        Return LocalValue

    End Function

    ''' <summary>
    ''' Slot 1 is never removed, because both loops stop at 2. Removal moves the last fluid into the
    ''' freed slot, so both loops run from the end downward. That way the fluid moved in has already
    ''' been checked.
    ''' </summary>
    Friend Sub RemoveUnusedProjectFluids()
        If EXE_Mode Then On Error Resume Next
        Dim FluidIndex, PipeIndex As Integer

        If IsSettlingSlurryMode() And SystemData.VariableProperties = 1 Then
            ' VB sizes the array with upper bound NumberOfProjectFluids, and index 0 stays unused.
            ' A pipe index outside 1 to NumberOfProjectFluids is ignored rather than marked.
            Dim FluidUsed(SystemData.NumberOfProjectFluids) As Boolean
            For PipeIndex = 1 To MaxPipeIndex
                FluidIndex = PipeObj(PipeIndex).FluidIndex
                If (FluidIndex > 0) And (FluidIndex <= SystemData.NumberOfProjectFluids) Then FluidUsed(FluidIndex) = True
            Next PipeIndex

            ' Because the walk goes downward, the flag for each slot is read before any later move
            ' could put another fluid there. A fluid moved down from the end was already found
            ' used, since an unused one would have been removed first.
            For FluidIndex = SystemData.NumberOfProjectFluids To 2 Step -1
                If FluidUsed(FluidIndex) = False Then
                    With SystemData.ProjectFluid(FluidIndex)
                        ' Passing FluidIndex removes exactly this slot, even when another slot has
                        ' the same name and type. It also remaps pipes that pointed at the old
                        ' last slot.
                        RemoveFluidFromProject(.FluidName, .FluidType, FluidIndex)
                    End With
                End If
            Next FluidIndex

        Else

            ' Outside that mode, fluids are matched by name and type. The empty Then branch keeps
            ' any fluid that a pipe or group still names. Default arguments mean no pipe or group
            ' is excluded from the search.
            For FluidIndex = SystemData.NumberOfProjectFluids To 2 Step -1
                With SystemData.ProjectFluid(FluidIndex)
                    If IsFluidUsedInOtherPipes(.FluidName, .FluidType) Or
                        IsFluidUsedInOtherGroups(.FluidName, .FluidType) Then

                    Else
                        RemoveFluidFromProject(.FluidName, .FluidType, FluidIndex)
                    End If
                End With
            Next FluidIndex

        End If

    End Sub

    ''' <summary>
    ''' Returns True if some other pipe uses the fluid. PipeNumber is the pipe's tag number, not its
    ''' PipeObj index, and the default 0 excludes only pipes whose Number is 0.
    ''' </summary>
    Friend Function IsFluidUsedInOtherPipes(ByRef FluidName As String, ByRef FluidType As Integer, Optional ByRef PipeNumber As Integer = 0) As Boolean
        Dim LocalValue As Boolean = False

        ' In settling-slurry mode with variable properties, pipes share a fluid when they share a
        ' slot index, so FluidName and FluidType are ignored here.
        If IsSettlingSlurryMode() And SystemData.VariableProperties = 1 And PipeNumber > 0 Then

            Dim PipeIndex As Integer = PipeIndexFromTag(PipeNumber)
            Dim FluidIndex As Integer = PipeObj(PipeIndex).FluidIndex
            For i As Integer = 1 To MaxPipeIndex
                If i <> PipeIndex Then
                    If PipeObj(i).FluidIndex = FluidIndex Then Return True
                End If
            Next

        Else

            ' Otherwise name and type must both match. Any pipe whose Number differs from
            ' PipeNumber counts, so with the default 0 every matching pipe returns True.
            For i As Integer = 1 To MaxPipeIndex
                If (PipeObj(i).FluidName = FluidName) And (PipeObj(i).FluidType = FluidType) Then
                    If (PipeObj(i).Number <> PipeNumber) Then
                        Return True
                    End If
                End If
            Next

        End If

        Return LocalValue

    End Function

    ''' <summary>
    ''' Same rule for workspace groups. The group named GroupName is excluded, and the default empty
    ''' name excludes only unnamed groups.
    ''' </summary>
    Friend Function IsFluidUsedInOtherGroups(ByRef FluidName As String, ByRef FluidType As Integer, Optional ByRef GroupName As String = "") As Boolean
        Dim LocalValue As Boolean = False
        For I As Integer = 1 To WkspGroups.NumGroups
            If (WkspGroups(I).Fluidname = FluidName) And (WkspGroups(I).FluidType = FluidType) Then
                If WkspGroups(I).GroupName <> GroupName Then
                    Return True
                End If
            End If
        Next I

        Return LocalValue

    End Function

    ''' <summary>
    ''' Fills TorneviaFluid from two random-access files. A status word in the constants file
    ''' decides which fluids are present. For each present fluid, five 40-byte records in the info
    ''' file give formula, name, two synonyms and structure.
    ''' </summary>
    Friend Sub LoadTorneviaFluidsFromDisk()

        Dim FNum As Integer
        Dim FNum0 As Integer
        Dim Formula() As Byte = New Byte(39) {}
        Dim Name() As Byte = New Byte(39) {}
        Dim Synonym() As Byte = New Byte(39) {}
        Dim Synonym2() As Byte = New Byte(39) {}
        Dim FluidStructure() As Byte = New Byte(39) {}
        Dim FluidInfoRecNum As Long
        Dim ConstantsRecNum As Long
        Dim StatusByte As Short
        Dim ErrMessage As String

        Cursor.Current = Cursors.WaitCursor

        ' Both files are looked for directly in the current gTorneviaPath directory.
        CPConstantsFilename = PathObj(gTorneviaPath).CurrentPath + "\CP0.DTR".Trim
        CPFluidInfoFilename = PathObj(gTorneviaPath).CurrentPath + "\CP18.DTR".Trim

        If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("In LoadTorneviaFluidsFromDisk", 0, "", 1, 0, False)

        If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("CPFluidInfoFilename = " + CPFluidInfoFilename, 0, "", 1, 0, False)

        ' The slot count is fixed before reading, and ReDim clears any previous contents.
        NumTorneviaFluids = 826

        ReDim TorneviaFluid(NumTorneviaFluids)

        If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Opening CPFluidInfoFilename = " + CPFluidInfoFilename, 0, "", 1, 0, False)
        ' Errors are suppressed while opening. For a missing file Err.Raise(53) sets Err directly,
        ' so the Err.Number check catches both a missing file and a failed open. Either way the
        ' count is set to 0 and the sub exits.
        On Error Resume Next
        FNum0 = FreeFile()
        ' A record length of 40 makes each FileGet below read one fixed 40-byte field.
        If IO.File.Exists(CPFluidInfoFilename) Then FileOpen(FNum0, CPFluidInfoFilename, OpenMode.Random, , , 40) Else Err.Raise(53)

        If Err.Number > 0 Then
            ErrMessage = "Cannot find Tornevia data file " + CPFluidInfoFilename + ". Tornevia fluids cannot be loaded."
            ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing)
            NumTorneviaFluids = 0
            Exit Sub
        End If

        If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Opening CPConstantsFilename = " + CPConstantsFilename, 0, "", 1, 0, False)
        FNum = FreeFile()
        ' A record length of 2 matches the Short status word read for each fluid.
        If IO.File.Exists(CPConstantsFilename) Then FileOpen(FNum, CPConstantsFilename, OpenMode.Random, , , 2) Else Err.Raise(53)

        If Err.Number > 0 Then
            ErrMessage = "Cannot find Tornevia data file " + CPConstantsFilename + ". Tornevia fluids cannot be loaded."
            ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing)
            NumTorneviaFluids = 0
            Exit Sub
        End If
        ' Normal error handling is restored here, so a failure while reading records raises an
        ' exception instead of being skipped.
        On Error GoTo 0

        For i As Integer = 1 To NumTorneviaFluids

            ' Each fluid owns 5 info records and 6 constants records, and record numbers are
            ' 1-based. For i = 3 the status is read from constants record 17 and the fields from
            ' info records 11 to 15.
            FluidInfoRecNum = 5 * (i - 1)
            ConstantsRecNum = 6 * (i - 1)

            ' Only a status of exactly 1 loads the fluid. Other slots keep Nothing fields, which
            ' callers may need to handle.
            FileGet(FNum, StatusByte, ConstantsRecNum + 5)

            If (StatusByte = 1) Then

                'Get data for info file
                FileGet(FNum0, Formula, FluidInfoRecNum + 1)
                FileGet(FNum0, Name, FluidInfoRecNum + 2)
                FileGet(FNum0, Synonym, FluidInfoRecNum + 3)
                FileGet(FNum0, Synonym2, FluidInfoRecNum + 4)
                FileGet(FNum0, FluidStructure, FluidInfoRecNum + 5)

                ' Each 40-byte buffer is decoded as ASCII and trimmed of surrounding spaces.
                TorneviaFluid(i).Formula = System.Text.Encoding.ASCII.GetString(Formula).Trim
                TorneviaFluid(i).Name = System.Text.Encoding.ASCII.GetString(Name).Trim
                TorneviaFluid(i).Synonym1 = System.Text.Encoding.ASCII.GetString(Synonym).Trim
                TorneviaFluid(i).Synonym2 = System.Text.Encoding.ASCII.GetString(Synonym2).Trim
                TorneviaFluid(i).FluidStructure = System.Text.Encoding.ASCII.GetString(FluidStructure).Trim

                ' Fluid in tornevia db seems to have some fluids which are not having 
                ' synonym1 & synonym2 defined. If these two fields are empty then it causes 
                ' a problem for displaing it properly in the fathom UI. So assign a dash below
                ' if the synonym is not defined, so the fluid is identifiable in the UI
                '
                ' Ticket Number 845
                If (String.IsNullOrEmpty(TorneviaFluid(i).Synonym1)) Then
                    TorneviaFluid(i).Synonym1 = "-"
                End If

                If (String.IsNullOrEmpty(TorneviaFluid(i).Synonym2)) Then
                    TorneviaFluid(i).Synonym2 = "-"
                End If

            End If
        Next i

        If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Closing files", 0, "", 1, 0, False)

        ' Both files are closed only after the full loop, because every iteration reads from both.
        FileClose(FNum0)
        FileClose(FNum)

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' A pure key ignores MixNum and is always "PXXXXX". A mixture key pads the number to four
    ''' digits, so MixNum 12 gives "MP0012" or "MC0012". Either way the key is six characters long,
    ''' and callers append the IR after it. Any other AType returns Nothing.
    ''' </summary>
    Friend Function MixKey(ByVal AType As Integer, ByVal MixNum As Integer) As String
        'Returns FluidIdentifier string, given the parameters

        Dim LocalValue As String
        Select Case AType
            Case CPFLUID_PURE
                LocalValue = "PX" + New String("X"c, 4)
            Case CPFLUID_MIX_PARENT
                LocalValue = "MP" + MixNum.ToString("0000")
            Case CPFLUID_MIX_CHILD
                LocalValue = "MC" + MixNum.ToString("0000")
        End Select
        Return LocalValue

    End Function

    ''' <summary>
    ''' The key must be at least two characters long. An unknown prefix falls out of the Select, and
    ''' the function returns its default of 0, the same value as CPFLUID_PURE.
    ''' </summary>
    Friend Function SysPropFluidType(ByVal KeyString As String) As Integer
        'Extracts the fluidtype from the key
        Select Case KeyString.Substring(0, 2)
            Case "PX" : Return CPFLUID_PURE
            Case "MP" : Return CPFLUID_MIX_PARENT
            Case "MC" : Return CPFLUID_MIX_CHILD
        End Select
    End Function

    ''' <summary>
    ''' The IR is everything after the six-character MixKey prefix, so "PXXXXX1234" gives 1234. A
    ''' key of six characters or fewer gives 0.
    ''' </summary>
    Friend Function SysPropGetIR(ByVal KeyString As String) As Long
        'Extracts the IR from the key
        If (Not String.IsNullOrEmpty(KeyString)) AndAlso (KeyString.Length > 6) Then
            Return CLong(KeyString.Substring(6), False)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reads characters 2 to 5, so "MC0012..." gives 12. A pure key holds "XXXX" in those
    ''' positions, which CInt cannot convert, so the function is meant for mixture keys.
    ''' </summary>
    Friend Function SysPropGetMixNum(ByVal KeyString As String) As Integer
        'Extracts the mixture number from the key
        If (Not String.IsNullOrEmpty(KeyString)) AndAlso (KeyString.Length >= 6) Then
            Return CInt(KeyString.Substring(2, 4))
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the input unchanged when nothing matches. For pure project fluids (CPMixtureNumber
    ''' 0) it matches FluidName and uses the first hit. For mixtures it searches each component and
    ''' returns the first component alias that matches.
    ''' </summary>
    Friend Function GetFluidAlias(ByRef FullFluidName As String) As String
        Dim LocalAlias As String = FullFluidName
        For I As Integer = 1 To SystemData.NumberOfProjectFluids
            Dim LocalFluid As CFluid = SystemData.ProjectFluid(I)
            If LocalFluid.CPMixtureNumber = 0 Then
                If FullFluidName = LocalFluid.FluidName Then
                    LocalAlias = LocalFluid.FluidNameAlias
                    Exit For
                End If
            Else
                For J As Integer = 1 To LocalFluid.CPNumFluidsInMixture
                    If FullFluidName = LocalFluid.CPMixture(J).Fluidname Then
                        LocalAlias = LocalFluid.CPMixture(J).FluidNameAlias
                        Return LocalAlias
                    End If
                Next J
            End If
        Next I

        Return LocalAlias
    End Function

    ''' <summary>
    ''' Removes one matching slot by moving the last fluid into it and shrinking the array by one.
    ''' This keeps the list contiguous but changes the order. With RemoveIndex 0 the first slot
    ''' matching name and type is removed; otherwise only that slot is removed, and only if it
    ''' matches.
    ''' </summary>
    Private Sub RemoveFluidFromProject(ByRef LocalFluidName As String, ByRef LocalFluidtype As Integer, Optional ByRef RemoveIndex As Integer = 0)

        For I As Integer = 1 To SystemData.NumberOfProjectFluids
            With SystemData.ProjectFluid(I)
                If (.FluidName = LocalFluidName) And
                    (.FluidType = LocalFluidtype) And
                    (RemoveIndex = 0 Or RemoveIndex = I) Then
                    If I < SystemData.NumberOfProjectFluids Then
                        SystemData.ProjectFluid(I) = SystemData.ProjectFluid(SystemData.NumberOfProjectFluids)
                    End If
                    ' Pipes that pointed at the old last slot are moved to I, so they keep their
                    ' fluid after the move. This remap runs only in settling-slurry mode with an
                    ' explicit index.
                    If IsSettlingSlurryMode And RemoveIndex > 0 Then
                        For PipeIndex = 1 To MaxPipeIndex
                            If PipeObj(PipeIndex).FluidIndex = SystemData.NumberOfProjectFluids Then
                                PipeObj(PipeIndex).FluidIndex = I
                            End If
                        Next PipeIndex
                    End If
                    ' The last slot is cleared before ReDim Preserve drops it.
                    SystemData.ProjectFluid(SystemData.NumberOfProjectFluids) = Nothing
                    SystemData.NumberOfProjectFluids = SystemData.NumberOfProjectFluids - 1
                    ReDim Preserve SystemData.ProjectFluid(SystemData.NumberOfProjectFluids)
                    Exit For
                End If
            End With
        Next I

    End Sub

    ''' <summary>
    ''' Index 0 is density, 1 specific heat, 2 thermal conductivity and 7 bulk modulus, in long or
    ''' short form. Any other index leaves the text unassigned, so it returns Nothing.
    ''' </summary>
    Friend Function GetSolidPropertyText(ByRef propIndex As Integer, Optional ByRef ShortForm As Boolean = False) As String

        Dim LocalPropertyText As String

        Select Case ShortForm

            Case False

                Select Case propIndex
                    Case 0 'fpidxmu
                        LocalPropertyText = "Density"
                    Case 1 'fpidxCp
                        LocalPropertyText = "Specific Heat"
                    Case 2 'fpidxk
                        LocalPropertyText = "Thermal Conductivity"
                    Case 7 'Bulk Modulus
                        LocalPropertyText = "Bulk Modulus"
                End Select

            Case True

                Select Case propIndex
                    Case 0 'fpidxmu
                        LocalPropertyText = "Rho"
                    Case 1 'fpidxCp
                        LocalPropertyText = "Cp"
                    Case 2 'fpidxk
                        LocalPropertyText = "k"
                    Case 7 'Bulk Modulus
                        LocalPropertyText = "Ks"
                End Select

        End Select

        Return LocalPropertyText

    End Function

    ''' <summary>
    ''' Outside settling-slurry mode the result is always False, and if either fluid is Nothing it
    ''' is True. Otherwise several separate checks each can set LocalValue True: source and
    ''' concentration, solid density, viscosity override, and a long chain of particle and Vsm
    ''' settings. A False result means every check found the values equal.
    ''' </summary>
    Friend Function HasSolidInfoChanged(ByRef OrigianlFluid As CFluid, ByRef NewFluid As CFluid) As Boolean
        If EXE_Mode Then On Error Resume Next
        Dim LocalValue As Boolean = False
        Dim LocalTemperature As Single
        Dim LocalOriginal As CFluid

        If (Not IsSettlingSlurryMode()) Then Return False

        If OrigianlFluid Is Nothing Then
            LocalValue = True

        ElseIf NewFluid Is Nothing Then
            LocalValue = True

        Else
            LocalOriginal = OrigianlFluid
            With LocalOriginal
                LocalTemperature = (.MaxTemp - .MinTemp) / 2.0#

                ' An ElseIf chain stops at the first difference found in source, solid name,
                ' concentration type, value or units.
                If .FluidSolidSource <> NewFluid.FluidSolidSource Then
                    LocalValue = True
                ElseIf .FluidSolid.SolidName <> NewFluid.FluidSolid.SolidName Then
                    LocalValue = True
                ElseIf .SolidConcentrationType <> NewFluid.SolidConcentrationType Then
                    LocalValue = True
                ElseIf .SolidConcentration <> NewFluid.SolidConcentration Then
                    LocalValue = True
                ElseIf .SolidConcentrationUnits <> NewFluid.SolidConcentrationUnits Then
                    LocalValue = True
                End If
                ' The solid's density is compared, its override where both fluids set one.
                If .OverrideSolidDensity <> NewFluid.OverrideSolidDensity Then
                    LocalValue = True
                Else
                    ' When both fluids have density units, the densities are compared at 20 on the
                    ' solid's temperature scale, then the units. If either lacks units, only the
                    ' unit strings are compared.
                    If UnitsExist(.FluidSolid.DensityUnits) And UnitsExist(NewFluid.FluidSolid.DensityUnits) Then
                        If .FluidSolid.GetDensityValue(20.0#) <> NewFluid.FluidSolid.GetDensityValue(20.0#) Then
                            LocalValue = True
                        ElseIf .FluidSolid.DensityUnits <> NewFluid.FluidSolid.DensityUnits Then
                            LocalValue = True
                        End If
                    ElseIf .FluidSolid.DensityUnits <> NewFluid.FluidSolid.DensityUnits Then
                        LocalValue = True
                    End If
                End If
                If Not .OverrideViscosity And Not NewFluid.OverrideViscosity Then
                    ' If we got here then either nothing has changed or we switched between overridden solid and liquid. The case where we switch from solid override to data grid viscosity is caught in the CheckFluidModuleChangesRENVEVIASlurry Method
                ElseIf .OverrideViscosity <> NewFluid.OverrideViscosity Then
                    LocalValue = True
                Else
                    ' Both fluids override viscosity here. The value and then the units are
                    ' compared only when both have units; otherwise a unit-string difference
                    ' counts.
                    If UnitsExist(.NewViscosityUnits) And UnitsExist(NewFluid.NewViscosityUnits) Then
                        If .NewViscosity <> NewFluid.NewViscosity Then
                            LocalValue = True
                        ElseIf .NewViscosityUnits <> NewFluid.NewViscosityUnits Then
                            LocalValue = True
                        End If
                    ElseIf .OverrideViscosity And .NewViscosityUnits <> NewFluid.NewViscosityUnits Then
                        LocalValue = True
                    End If
                End If
                ' Each override flag is compared first. When overridden, the override value and
                ' units are compared; when not, the solid's own value is compared. Equal values
                ' fall through to the next parameter, so the chain runs to the first difference.
                If .OverrideD50 <> NewFluid.OverrideD50 Then
                    LocalValue = True
                ElseIf .OverrideD50 And .NewD50Value <> NewFluid.NewD50Value Then
                    LocalValue = True
                ElseIf .OverrideD50 And .NewD50Units <> NewFluid.NewD50Units Then
                    LocalValue = True
                ElseIf Not .OverrideD50 And .FluidSolid.d50 <> NewFluid.FluidSolid.d50 Then
                    LocalValue = True
                ElseIf Not .OverrideD50 And .FluidSolid.d50d85Units <> NewFluid.FluidSolid.d50d85Units Then
                    LocalValue = True
                ElseIf .OverrideD85 <> NewFluid.OverrideD85 Then
                    LocalValue = True
                ElseIf .OverrideD85 And .NewD85Value <> NewFluid.NewD85Value Then
                    LocalValue = True
                ElseIf .OverrideD85 And .NewD85Units <> NewFluid.NewD85Units Then
                    LocalValue = True
                ElseIf Not .OverrideD85 And .FluidSolid.d85 <> NewFluid.FluidSolid.d85 Then
                    LocalValue = True
                ElseIf .OverrideVoVs <> NewFluid.OverrideVoVs Then
                    LocalValue = True
                ElseIf .OverrideVoVs And .NewVoVsValue <> NewFluid.NewVoVsValue Then
                    LocalValue = True
                ElseIf Not .OverrideVoVs And .FluidSolid.VoVs <> NewFluid.FluidSolid.VoVs Then
                    LocalValue = True
                ElseIf .OverrideMExponent <> NewFluid.OverrideMExponent Then
                    LocalValue = True
                ElseIf .OverrideMExponent And .NewMExponentValue <> NewFluid.NewMExponentValue Then
                    LocalValue = True
                ElseIf Not .OverrideMExponent And .FluidSolid.MExponent <> NewFluid.FluidSolid.MExponent Then
                    LocalValue = True
                ElseIf .VsmValue <> NewFluid.VsmValue Then
                    LocalValue = True
                ElseIf .VsmUnits <> NewFluid.VsmUnits Then
                    LocalValue = True
                End If
            End With

        End If

        Return LocalValue

    End Function

    ''' <summary>
    ''' Either fluid being Nothing counts as a change. If neither fluid uses scale-up data, the
    ''' result is False. A different NSLScaleDataUsed value counts as a change, and otherwise the
    ''' scale settings and data points are compared until one differs.
    ''' </summary>
    Friend Function HasScaleupInfoChanged(ByRef OrigianlFluid As CFluid, ByRef NewFluid As CFluid) As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim LocalValue As Boolean = False

        If OrigianlFluid Is Nothing Then
            LocalValue = True

        ElseIf NewFluid Is Nothing Then
            LocalValue = True

        ElseIf OrigianlFluid.NSLScaleDataUsed = 0 And NewFluid.NSLScaleDataUsed = 0 Then
            ' Note: They have prior to this point already determined that scale up data is not available
            LocalValue = False

        ElseIf OrigianlFluid.NSLScaleDataUsed <> NewFluid.NSLScaleDataUsed Then
            LocalValue = True

        Else
            With OrigianlFluid
                If .NSLScaleMaterial <> NewFluid.NSLScaleMaterial Then
                    LocalValue = True
                ElseIf .NSLScaleSize <> NewFluid.NSLScaleSize Then
                    LocalValue = True
                ElseIf .NSLScaleMaterialType <> NewFluid.NSLScaleMaterialType Then
                    LocalValue = True
                ElseIf .NSLScaleID <> NewFluid.NSLScaleID Then
                    LocalValue = True
                ElseIf .NSLScaleIDUnits <> NewFluid.NSLScaleIDUnits Then
                    LocalValue = True
                ' The point data is compared by the data object's own HasDataChanged, after all
                ' the scalar settings have matched.
                ElseIf .NSLScaleData.HasDataChanged(NewFluid.NSLScaleData) Then
                    LocalValue = True
                End If

            End With
        End If

        Return LocalValue

    End Function

    ''' <summary>
    ''' textType 0 gives the full label and 1 the short one; UpperCase picks the capitalised form. A
    ''' textType or VarType_Renamed outside the listed cases falls through, and the function returns
    ''' Nothing.
    ''' </summary>
    Friend Function FluidIndVarText(ByRef VarType_Renamed As Integer, Optional ByRef UpperCase As Boolean = True, Optional ByRef textType As Integer = 0) As String

        'Returns the independent variable text..
        Select Case textType
            Case 0
                Select Case VarType_Renamed
                    Case 0 : If UpperCase Then Return "Temperature" Else Return "temperature"
                    Case 1 : If UpperCase Then Return "Solids Concentration (Newtonian)" Else Return "solids concentration (Newtonian)"
                    Case 2 : If UpperCase Then Return "Solids Concentration (Bingham Plastic)" Else Return "solids concentration (Bingham Plastic)"
                End Select

            Case 1
                Select Case VarType_Renamed
                    Case 0 : If UpperCase Then Return "T" Else Return "t"
                    Case 1 : If UpperCase Then Return "Solids" Else Return "solids"
                    Case 2 : If UpperCase Then Return "Solids" Else Return "solids"
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Indices 0 and 9 both map to density. An index not listed leaves the text unassigned, so the
    ''' function returns Nothing.
    ''' </summary>
    Friend Function GetFluidPropertyText(ByRef propIndex As Integer, Optional ByRef ShortForm As Boolean = False) As String

        Dim LocalPropertyText As String

        Select Case ShortForm

            Case False
                Select Case propIndex
                    Case 0, 9 'fpidxmu
                        LocalPropertyText = "Density"
                    Case 1 'fpidxMu
                        LocalPropertyText = "Viscosity"
                    Case 2 'fpidxCp
                        LocalPropertyText = "Specific Heat"
                    Case 3 'fpidxk
                        LocalPropertyText = "Thermal Conductivity"
                    Case 4 'fpidxPv
                        LocalPropertyText = "Vapor Pressure"
                    Case 5 'fpidxK
                        LocalPropertyText = "Bulk Modulus of Elasticity"
                    Case 6 'fpidxN
                        LocalPropertyText = "Rigidity Coefficient"
                    Case 7
                        LocalPropertyText = "Yield Stress"
                    Case 8 'Enthalpy.  To be used only for JANAF data
                        LocalPropertyText = "Enthalpy"
                End Select

            Case True

                Select Case propIndex
                    Case 0, 9 'fpidxmu
                        LocalPropertyText = "Rho"
                    Case 1 'fpidxMu
                        LocalPropertyText = "Mu"
                    Case 2 'fpidxCp
                        LocalPropertyText = "Cp"
                    Case 3 'fpidxk
                        LocalPropertyText = "k"
                    Case 4 'fpidxPv
                        LocalPropertyText = "Pv"
                    Case 5 'fpidxK
                        LocalPropertyText = "K"
                    Case 6 'fpidxN
                        LocalPropertyText = "Rig. Coef."
                    Case 7
                        LocalPropertyText = "Yld Stress"
                    Case 8 'Enthalpy.  To be used only for JANAF data
                        LocalPropertyText = "h"
                End Select

        End Select

        Return LocalPropertyText

    End Function

    ''' <summary>
    ''' Index is rounded to an integer by NearInteger, and any value that matches no correlation
    ''' gets the Gnielinski text.
    ''' </summary>
    Friend Function GetInternalConvectionModelText(ByRef Index As Object) As String
        Select Case NearInteger(Index, True)
            Case ForcedConvectionCorrelations.DittusBoelter : Return "Dittus-Boelter"
            Case ForcedConvectionCorrelations.Gnielinski : Return "Gnielinski"
            Case Else : Return "Gnielinski"
        End Select
    End Function

    ''' <summary>
    ''' Any unmatched value gets the forced-convection text, which is the same text
    ''' ChurchillBernstein returns.
    ''' </summary>
    Friend Function GetExternalConvectionModelText(ByRef Index As Object) As String
        Select Case NearInteger(Index, True)
            Case ForcedConvectionCorrelations.ChurchillBernstein : Return "Forced (Churchill-Bernstein)"
            Case FreeConvectionCorrelations.ChurchillChuHorizontal : Return "Free-Horizontal (Churchill-Chu)"
            Case FreeConvectionCorrelations.ChurchillChuVertical : Return "Free-Vertical (Churchill-Chu)"
            Case Else : Return "Forced (Churchill-Bernstein)"
        End Select
    End Function

    ''' <summary>
    ''' Reverses GetInternalConvectionModelText by trying each index from 0 to the Gnielinski value.
    ''' The first index whose text matches wins, and an unknown text falls back to Gnielinski.
    ''' </summary>
    Friend Function GetInternalConvectionModelIndex(ByRef modelText As String) As Integer
        Dim model As Integer = ForcedConvectionCorrelations.Gnielinski

        For i As Integer = 0 To ForcedConvectionCorrelations.Gnielinski
            If GetInternalConvectionModelText(i) = modelText Then
                model = i
                Exit For
            End If
        Next

        Return model
    End Function

    ''' <summary>
    ''' Reverses GetExternalConvectionModelText by trying indices from 0 to the ChurchillChuVertical
    ''' value and taking the first whose text matches. Unmatched indices return the default forced
    ''' text, so that text can be reached through more than one index. An unknown text gives -1.
    ''' </summary>
    Friend Function GetExternalConvectionModelIndex(ByRef modelText As String) As Integer
        Dim model As Integer = -1

        For i As Integer = 0 To FreeConvectionCorrelations.ChurchillChuVertical
            If GetExternalConvectionModelText(i) = modelText Then
                model = i
                Exit For
            End If
        Next

        Return model
    End Function

    ''' <summary>
    ''' Builds a "|"-separated list of model names for a combo box. The loop counts two models, and
    ''' indices 0 and 1 are converted to text, so an index matching no case shows the default text.
    ''' The names are sorted before they are joined, so the pair "B","A" becomes "A|B".
    ''' </summary>
    Friend Function GetInternalConvectionComboString() As String

        Dim bIsFirst As Boolean
        Dim modelsCount As Integer = 0

        Dim i, maxIndex As Integer

        ' Number of models
        For i = 0 To 1
            modelsCount += 1
        Next

        Dim modelString As String
        Dim cbString(modelsCount - 1) As String

        modelString = "|"
        Dim returnString As String = ""
        bIsFirst = True
        maxIndex = modelsCount

        For i = 0 To maxIndex - 1
            cbString(i) = GetInternalConvectionModelText(i)
        Next

        ' maxIndex - 1 is passed as the highest array index to sort.
        Call Sort_String_Array(cbString, maxIndex - 1)

        For i = 0 To maxIndex - 1
            If Not (bIsFirst) Then
                returnString += modelString
            End If
            returnString += cbString(i)
            bIsFirst = False
        Next

        GetInternalConvectionComboString = returnString

    End Function

    ''' <summary>
    ''' Same as the internal list but with three entries, indices 0 to 2, each converted through
    ''' GetExternalConvectionModelText, then sorted and joined with "|".
    ''' </summary>
    Friend Function GetExternalConvectionComboString() As String
        Dim bIsFirst As Boolean
        Dim modelsCount As Integer = 0

        Dim i, maxIndex As Integer

        For i = 0 To 2
            modelsCount += 1
        Next

        Dim modelString As String
        Dim cbString(modelsCount - 1) As String

        modelString = "|"
        Dim returnString As String = ""
        bIsFirst = True
        maxIndex = modelsCount

        For i = 0 To maxIndex - 1
            cbString(i) = GetExternalConvectionModelText(i)
        Next

        Call Sort_String_Array(cbString, maxIndex - 1)

        For i = 0 To maxIndex - 1
            If Not (bIsFirst) Then
                returnString += modelString
            End If
            returnString += cbString(i)
            bIsFirst = False
        Next

        GetExternalConvectionComboString = returnString
    End Function

    ''' <summary>
    ''' Prompts for search text, then matches it, ignoring case, against every list item and its
    ''' sub-items. The results go into SearchResultsForm, which carries each result's IR. Choosing a
    ''' result selects the list item with that IR and scrolls to it.
    ''' </summary>
    Friend Sub SearchTornevia(ByRef ListView1 As ListView)
        If EXE_Mode Then On Error Resume Next

        Dim ItemSubIndex As Integer
        Dim NameStr As String

        Dim NF As NameForm

        NF = New NameForm
        NF.Text = "Search for Fluid"

        NF.ShowDialog()

        ' Keeps showing the name dialog while it was not cancelled and the text is empty, so it
        ' exits only on cancel or non-empty text.
        While (NF.DialogResult <> DialogResult.Cancel) And String.IsNullOrEmpty(NF.TXT_Name.Text)
            If String.IsNullOrEmpty(NF.TXT_Name.Text) Then
                ShowMessage("Please enter a search text.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing)
            End If
            NF.ShowDialog()
        End While

        If NF.DialogResult = DialogResult.Cancel Then
            NF.Close()
            Exit Sub
        End If

        Dim CompToFind As String = ToUpperAFT(NF.TXT_Name.Text)
        NF.Close()

        Dim NumFoundFields As Integer = 0

        Dim SRF As New SearchResultsForm
        With ListView1

            For ItemIndex As Int16 = 0 To (.Items.Count - 1)
                ' Matching ignores case through ToUpperAFT. Sub-items are searched only
                ' when the item text does not match, and each matching sub-item adds its own
                ' result line. One fluid can therefore appear more than once.
                If ToUpperAFT(.Items(ItemIndex).Text).IndexOf(CompToFind) >= 0 Then
                    NumFoundFields = NumFoundFields + 1
                    ' The IR shown with each result comes from the item's Tag key through
                    ' SysPropGetIR, which gives 0 for a key of six characters or fewer.
                    SRF.RENVEVIAListAdd(.Items(ItemIndex).Text, SysPropGetIR(.Items(ItemIndex).Tag))
                Else
                    For ItemSubIndex = 1 To .Columns.Count - 1
                        If ToUpperAFT(.Items(ItemIndex).SubItems(ItemSubIndex).Text).IndexOf(ToUpperAFT(CompToFind)) >= 0 Then
                            NumFoundFields = NumFoundFields + 1
                            SRF.RENVEVIAListAdd(.Items(ItemIndex).SubItems(ItemSubIndex).Text & " (" & .Items(ItemIndex).Text & ")", SysPropGetIR(.Items(ItemIndex).Tag))
                        End If
                    Next ItemSubIndex
                End If
            Next ItemIndex

        End With


        If NumFoundFields > 0 Then
            With SRF
                .ShowDialog()
                If SRF.DialogResult = DialogResult.OK Then
                    ' The key is rebuilt as the pure prefix "PXXXXX" plus the chosen IR, so the
                    ' lookup finds only items whose key uses that pure-fluid format.
                    NameStr = MixKey(CPFLUID_PURE, 0) + ToSTR(SRF.SelectedValue)

                    ListView1.Items.Item(NameStr).Selected = True
                    ListView1.Items.Item(NameStr).EnsureVisible()

                End If
            End With
            SRF.Close()
        Else
            ShowMessage("Could not find any matches to """ & CompToFind & """.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' A state model not listed falls out of the Select, so the function returns Nothing.
    ''' </summary>
    Friend Function GetStateModelText(ByRef ParamIndex As StateModelEnum) As String
        Select Case ParamIndex
            Case StateModelEnum.StateModelZConstant : Return "Constant Z"
            Case StateModelEnum.StateModelIdealGas : Return "Ideal Gas"
            Case StateModelEnum.StateModelTable : Return "Table"
            Case StateModelEnum.StateModelRedlichKwong : Return "Redlich-Kwong"
            Case StateModelEnum.StateModelThreeParameter : Return "Three-parameter"
            Case StateModelEnum.StateModelSteamTables : Return "Steam Tables"
            Case StateModelEnum.StateModelTornevia : Return "RENVEVIA Tornevia"
            Case StateModelEnum.StateModelRefProp : Return "NIST REFPROP"
        End Select
    End Function

    ''' <summary>
    ''' Chooses the pressure and temperature used to set project fluid 1's solid fractions, based on
    ''' its fluid type. The chosen pair is then passed to SetSolidFractions.
    ''' </summary>
    Friend Sub SetFluidSolidInfoOnReadin()

        Dim LocalPressure As Single
        Dim LocalTemperature As Single
        Select Case SystemData.ProjectFluid(1).FluidType
            ' These fluid types convert the project state to psia and deg. R, and raw values
            ' pass unchanged when units are missing. Types 2 and 3 call TorneviaInitialize, and
            ' types 6 and 7 set up the composition arrays, before the solid fractions are set.
            Case 2, 3, 4, 6, 7
                If UnitsExist(SystemData.PressureUnits) Then
                    LocalPressure = ConvertPressure(SystemData.Pressure, SystemData.PressureUnits, "psia", -1)
                Else
                    LocalPressure = SystemData.Pressure
                End If
                If UnitsExist(SystemData.TemperatureUnits) Then
                    LocalTemperature = ConvertTemperature(SystemData.Temperature, SystemData.TemperatureUnits, "deg. R")
                Else
                    LocalTemperature = SystemData.Temperature
                End If
                Select Case SystemData.ProjectFluid(1).FluidType
                    Case 2, 3
                        TorneviaInitialize(1, 1)
                    Case 6, 7
                        RefProp.ConfigureProjectFluidCompositionArrays()
                End Select
            Case Else
                ' Other fluid types use a fixed pressure of 14.7. Temperature is converted to the
                ' fluid's own units only when the units differ, the fluid uses a constant value as
                ' its independent variable, and both unit strings exist; otherwise the raw
                ' temperature passes through.
                LocalPressure = 14.7
                If SystemData.TemperatureUnits <> SystemData.ProjectFluid(1).TemperatureUnits And SystemData.ProjectFluid(1).IndependentVariableType = CollectionOrTableTypeEnum.COTConstantValue Then
                    If UnitsExist(SystemData.TemperatureUnits) And UnitsExist(SystemData.ProjectFluid(1).TemperatureUnits) Then
                        LocalTemperature = ConvertTemperature(SystemData.Temperature, SystemData.TemperatureUnits, SystemData.ProjectFluid(1).TemperatureUnits)
                    Else
                        LocalTemperature = SystemData.Temperature
                    End If
                Else
                    LocalTemperature = SystemData.Temperature
                End If
        End Select

        ' By this point the database or composition setup for types 2, 3, 6 and 7 has been done,
        ' so the solid fractions are computed against a configured fluid.
        SystemData.ProjectFluid(1).SetSolidFractions(LocalPressure, LocalTemperature)

    End Sub

End Module
