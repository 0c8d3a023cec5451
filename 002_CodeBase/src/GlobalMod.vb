Imports System.Runtime.InteropServices

Module GlobalMod

    'Flag to keep track of whether the program is running in design mode or as an exe 
    '  when running in exe mode, some of the error handling can be suppressed
    '  when running in design mode, error handlers should display errors immediately
    '    so they can be traced and bugs identified and fixed
    Friend EXE_Mode As Boolean
    'Default value to use for empty property values
    Friend EMPTY_VALUE As String
    'Set this Variable at run time to denote what type of DEMO version this is
    '  by default, (for release Versions,) DemoType should be set to zero
    '  values less than zero are for feature restrictions to a full version of the software
    Friend DemoType As Integer
    'Coordinators for Screen
    Friend CurrentDPI As Integer
    'This is a pointer to the mainform for the application so that other forms and modules
    '  can call its activate method to implement "WindowMenu" functionality
    Friend MainForm As CPViewMain
    'This is a common memory location to store datasets that are read from tornevia files that may be
    '   used throughout the session by multiple objects.  It is intended to be used to store data that 
    '   is to be retained so that tornevia files are not read from disk more than once during a session

    Friend TorneviaFileData As Dictionary(Of String, List(Of Object))
    Friend GraphForm As GraphPropertiesForm

    'Flag to indicate whether a licence file was found and used to protect this software
    Friend FoundLicFile As Boolean
    Friend LoadingForm As CancelForm

    Friend Const WHAT_DOES As Integer = 1
    Friend Const SEL_DATA_SOURCE As Integer = 2
    Friend Const SEL_IN_PROP As Integer = 3
    Friend Const SEL_IN_UNITS As Integer = 4
    Friend Const PROP_VALS As Integer = 5
    Friend Const SEL_OUT_PROP As Integer = 6
    Friend Const CALC_SINGLE As Integer = 7
    Friend Const TWO_POINT_VALUES As Integer = 8
    Friend Const MAKE_TABLE As Integer = 9
    Friend Const MAKE_GRAPH As Integer = 10
    Friend Const SAT_COND As Integer = 11
    Friend Const GRAPH_OPT As Integer = 12
    Friend Const SAVING_DATA As Integer = 13
    Friend Const SETTING_PREFERRED_UNITS As Integer = 14
    Friend Const CUSTOMIZING_TOOLBARS As Integer = 15
    Friend Const PRINTING_DATA As Integer = 16
    Friend Const SAVING_CUSTOM_CONFIGURATIONS As Integer = 17
    Friend Const FORMATTING_THE_OUTPUT As Integer = 18
    Friend Const GET_START As Integer = 19
    Friend Const RETRIEVING_SAVED_INPUTS As Integer = 20

    Friend Structure FlagNameType
        Dim Name As String
        Dim Use As Boolean
        Dim ControlType As Integer
    End Structure

    Friend Structure POINTAPI
        Dim x As Long
        Dim Y As Long
    End Structure

    Friend Enum LangGroupEnum As Integer
        langgroupCONSTRAINTS = 0
        langgroupCOST_INFO = 1
        langgroupGENERAL = 2
        langgroupGRAPH_INFO = 3
        langgroupHEX_INFO = 4
        langgroupTANK_INFO = 5
        langgroupJCT_STATUS = 6
        langgroupJCT_TYPE = 7
        langgroupOPTIMIZATION = 8
        langgroupOVERALL_VALUES = 9
        langgroupPIPE_SPECS = 10
        langgroupPUMP_INFO = 11
        langgroupSOLUTION_INFO = 12
        langgroupSPECIAL_VALVE_INFO = 13
        langgroupSYSTEM_CHECKS = 14
        langgroupSYSTEM_PROPERTIES = 15
        langgroupVALVE_INFO = 16
        langgroupPIPE_TRANS_INFO = 17
        langgroupPIPE_TRANS_GRAPH_INFO = 18
        langgroupJCT_TRANS_INFO = 19
        langgroupEVENT_MESSAGES = 20
        langgroupSTARTUP_CONTROL = 21
        langgroupMENUS = 22
        langgroupRESULTS_DIAGRAM = 23
        langgroupRIGHTS_MANAGEMENT = 24
    End Enum

    Friend Enum ListSelectEnum As Integer
        ListSelectAll = -1
        ListSelectNone = 0
        ListSelectInvert = 1
        ListSelectWorkspacePipes = 2
        ListSelectWorkspaceJcts = 3
        ListSelectSpecial = 4
    End Enum

    Friend Enum SendToEnum As Integer
        SendToPrinter = 0
        SendToPDF = 1
    End Enum

    Friend Enum rowcolEnum As Integer
        rowcolColData = 0
        rowcolRowData = 1
    End Enum

    'Constants to denote which directory to get a path
    Friend Const APP_DIR As Integer = 1 'Application Directory - same as app.exe.path
    Friend Const CUR_DIR As Integer = 2 '"Current" Directory - user accessable 
    Friend Const SYS_DIR As Integer = 4 'System Directory - Windows System directory
    Friend Const LOG_DIR As Integer = 5 'Used to store Log Files in General
    Friend Const APP_DATA_DIR As Integer = 8
    ''' <summary>
    ''' CPLOG_DIR is 6 even though it is listed after APP_DATA_DIR. These codes are identifiers with
    ''' gaps at 3 and 7, not a sequence.
    ''' </summary>
    Friend Const CPLOG_DIR As Integer = 6 'A specific Subdirectory of LOG_DIR used to store Tornevia error logs
    Friend Const OTHER_DIR As Integer = 99 ' This is used to remove existing path from a file specification  
    ''' <summary>
    ''' EM_SETREADONLY and the LB_ constants below are Win32 message numbers for SendMessage;
    ''' WM_USER is the start of the range for private messages.
    ''' </summary>
    Friend Const EM_SETREADONLY As Integer = &HCF
    Friend PathObj() As CPathObj

    Friend Property PathObjObject As Object
        Get
            ' The result is a new array holding the same CPathObj references. Replacing an element
            ' in it leaves PathObj alone, but changing an element's fields changes the shared
            ' object.
            If PathObj Is Nothing Then Return Nothing
            Return PathObj.Cast(Of Object)().ToArray()
        End Get
        Set(value As Object)
            ' Nothing clears PathObj. Otherwise PathObj is resized to the source length and
            ' Nothing entries stay Nothing. An entry that fails is reported and the remaining
            ' entries still load.
            Dim SourceArray As Object = CType(value, Array)
            If SourceArray Is Nothing Then
                PathObj = Nothing
                Return
            End If
            ReDim PathObj(SourceArray.Length - 1)
            For Index As Object = 0 To SourceArray.Length - 1
                Try
                    If SourceArray(Index) Is Nothing Then Continue For
                    PathObj(Index) = New CPathObj
                    PathObj(Index).SetUpPathObj(SourceArray(Index).FileKeyWord, SourceArray(Index).FileName, SourceArray(Index).DefaultPath)
                Catch ex As Exception
                    ShowErrorMessage(ex, "GlobalMod", "PathObjObject")
                End Try
            Next
        End Set
    End Property

    'Information about this application
    Friend Enum appNumbers As Integer
        appNumberCurrent = 0
        appNumberFathom = 1
        appNumberFathomStudent = 2
        appNumberArrow = 6
        appNumberEUS = 7
        appNumberStmCalc = 8
        appNumberImpulse = 9
        appNumberMercury = 11
        appNumberCPViewer = 12
        appNumberTitan = 16
        appNumberPSIM = 18
    End Enum

    Friend Enum inputmodeEnum As Integer
        inputmodeSingle = 0
        inputmodeTwoPoints = 1
        inputmode2ndRange = 2
    End Enum

    ''' <summary>
    ''' This is a single instance created with the module and shared by every caller, so a change
    ''' made by one form is seen by all the others.
    ''' </summary>
    Friend WorkingFluidObj As New CFluid

    'This is the Array of objects to hold the output parameters
    Friend PropOutputParams(31) As COutputParam

    ''' <summary>
    ''' PropOutputParams holds 32 entries, indexes 0 to 31, the same upper bound as propertyMax. The
    ''' Object-typed setter resolves each member by name at run time, so the source can be any type
    ''' that exposes these members. Each slot gets a new COutputParam rather than the caller's
    ''' object. An entry that fails is reported and the loop moves on, leaving that slot partly
    ''' filled.
    ''' </summary>
    Friend Property PropOutputParamsObject As Object
        Get
            Return PropOutputParams.Cast(Of Object)().ToArray()
        End Get
        Set(value As Object)
            Dim SourceArray As Object = CType(value, Array)
            For Index As Object = 0 To SourceArray.Length - 1
                Try
                    PropOutputParams(Index) = New COutputParam
                    PropOutputParams(Index).AppDefault = SourceArray(Index).AppDefault
                    PropOutputParams(Index).CanBeSorted = SourceArray(Index).CanBeSorted
                    PropOutputParams(Index).Description = SourceArray(Index).Description
                    PropOutputParams(Index).DisplayOrder = SourceArray(Index).DisplayOrder
                    PropOutputParams(Index).GridColumn = SourceArray(Index).GridColumn
                    PropOutputParams(Index).HeaderText = SourceArray(Index).HeaderText
                    PropOutputParams(Index).HeaderTextENGLISH = SourceArray(Index).HeaderTextENGLISH
                    PropOutputParams(Index).ID = SourceArray(Index).ID
                    PropOutputParams(Index).InputType = SourceArray(Index).InputType
                    PropOutputParams(Index).ObjType = SourceArray(Index).ObjType
                    PropOutputParams(Index).OutputCtrlName = SourceArray(Index).OutputCtrlName
                    PropOutputParams(Index).OutputCtrlNameENGLISH = SourceArray(Index).OutputCtrlNameENGLISH
                    PropOutputParams(Index).OutputGroup = SourceArray(Index).OutputGroup
                    PropOutputParams(Index).TempDisplayOrder = SourceArray(Index).TempDisplayOrder
                    PropOutputParams(Index).TempUnits = SourceArray(Index).TempUnits
                    PropOutputParams(Index).TextOnlyOutput = SourceArray(Index).TextOnlyOutput
                    PropOutputParams(Index).Units = SourceArray(Index).Units
                    PropOutputParams(Index).UnitType = SourceArray(Index).UnitType
                    PropOutputParams(Index).UsesUnits = SourceArray(Index).UsesUnits
                    PropOutputParams(Index).VRText = SourceArray(Index).VRText
                    PropOutputParams(Index).VRTextENGLISH = SourceArray(Index).VRTextENGLISH
                Catch ex As Exception
                    ShowErrorMessage(ex, "GlobalMod", "PropOutputParamsObject")
                End Try
            Next
        End Set
    End Property

    'Types of Tornevia Data files
    Friend Enum logfileTypeEnum As Integer
        logfileApp = 0
        logfileTornevia = 1
        logfileCST = 2
        logfileGSC = 3
        logfileXTS = 4
        logfileSSL = 5
        logfileAPS = 6
        logfileANS = 7
    End Enum

    ''' <summary>
    ''' Four entries, indexes 0 to 3.
    ''' </summary>
    Friend LastFile(3) As String

    'This function is used in place of the VB script equivalents since
    '  some international tornevia functions were crashing when passed
    '  Strings with Asc or AscB (when the string=chr(216))
    Friend Function AscB(ByVal value As Char) As Byte
        ' Convert.ToByte(Char) throws OverflowException for characters above U+00FF instead of
        ' truncating them. Only single-byte characters such as Chr(216) succeed.
        Return System.Convert.ToByte(value)
    End Function

    'Returns the file name portion of a full path specification
    Friend Function GetFileNameOnly(ByRef FullPath As String) As String
        ' The scan runs backwards for the last "\" or ":" but starts one character before the end,
        ' so a trailing separator stays in the result: "C:\Data\" returns "Data\". Example:
        ' "C:\Data\file.txt" has length 16 and its last "\" at position 8, so Right takes 16 - 8 =
        ' 8 characters, "file.txt". With no separator, or with a length of 0 or 1, the whole input
        ' comes back.
        Dim PathLength As Integer = Len(FullPath)
        If PathLength <= 1 Then
            Return FullPath
        End If
        Dim SeparatorPos As Integer = 0
        For Pos As Integer = PathLength - 1 To 1 Step -1
            If Mid(FullPath, Pos, 1) = "\" Or Mid(FullPath, Pos, 1) = ":" Then
                SeparatorPos = Pos
                Exit For
            End If
        Next
        Return Right(FullPath, PathLength - SeparatorPos)
    End Function

    'Returns the folder portion of a full path specification without the trailing backslash
    Friend Function GetFolderPathOnly(ByRef FullPath As String) As String
        Dim FileNameOnly As String = GetFileNameOnly(FullPath)
        ' For "C:\Data\file.txt" this keeps the first 16 - 8 = 8 characters, "C:\Data\", and the
        ' next step drops the backslash to give "C:\Data". A root file such as "C:\file.txt"
        ' yields "C:", and a bare file name yields "".
        Dim FolderPath As String = Left(FullPath, Len(FullPath) - Len(FileNameOnly))
        If Right(FolderPath, 1) = "\" Then
            FolderPath = Left(FolderPath, Len(FolderPath) - 1)
        End If
        Return FolderPath
    End Function

    ''' <summary>
    ''' When EXE_Mode is set, On Error Resume Next swallows errors here; otherwise they reach the
    ''' caller. If FileNum is 0, a file is opened in Append mode, written once and closed. Any other
    ''' FileNum must already be open for output, and it is left open for the caller.
    ''' </summary>
    Friend Sub WriteDebugLineToFile(ByRef DebugLine As String, ByVal FileNum As Integer, Optional ByRef FileName As String = "", Optional ByRef PathType As Integer = APP_DIR, Optional WriteToLogFile As Integer = 0, Optional Unused As Boolean = False)
        'This routine writes a debug line to the specified file
        '  if FileNum is 0, then a message is written to the "General" debug file
        '  in this case, the user-specified FileName is used if it is present.
        '  otherwise, GeneralDebugFile.txt is used in the user-specified location (or APP_DIR if not specified)

        If EXE_Mode = True Then On Error Resume Next

        Dim NewFile As Boolean = False

        ' Only 0 and 2 let the line be written; any other value returns at once without touching a
        ' file.
        If WriteToLogFile <> 0 AndAlso WriteToLogFile <> 2 Then Exit Sub

        'If FileNum is 0, write to the GeneralDebugFile.txt file in the install directory
        If FileNum = 0 Then
            FileNum = FreeFile()
            Dim DebugFile As String
            If FileName = "" Then
                DebugFile = BuildFilePath("GeneralDebugFile.txt", PathType, 0)
            Else
                DebugFile = BuildFilePath(FileName, PathType, 0)
            End If
            FileOpen(FileNum, DebugFile, OpenMode.Append)
            NewFile = True
        End If

        'Write the line to the file with a timestamp
        PrintLine(FileNum, Now & " <-> " & DebugLine)

        'If this was a completely new file, close it after the write.
        If NewFile = True Then FileClose(FileNum)

    End Sub

    'New Routine to return the value of an object as a string
    '   without throwing unhandled error exceptions
    Friend Function ToSTR(ByVal obj As Object) As String
        Try
            ' A Nothing argument throws NullReferenceException here, and the Catch turns that into
            ' "".
            Return obj.ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function

    'New Routine to return the value of an object as a Upper case string
    '   without throwing unhandled error exceptions
    Friend CultureInfoObj As New System.Globalization.CultureInfo("en-US", False)
    ''' <summary>
    ''' Casing uses a fixed en-US culture with user overrides turned off, so results do not follow
    ''' the Windows locale. Under a Turkish locale, for example, "i" would otherwise upper-case to a
    ''' dotted capital I. Nothing or empty input gives "".
    ''' </summary>
    Friend Function ToUpperAFT(ByVal str As String) As String
        Try
            If String.IsNullOrEmpty(str) Then Return ""
            Return str.ToUpper(CultureInfoObj)
        Catch ex As Exception
            Return str
        End Try
    End Function

    Friend Function ToLowerAFT(ByVal str As String) As String
        Try
            If String.IsNullOrEmpty(str) Then Return ""
            Return str.ToLower(CultureInfoObj)
        Catch ex As Exception
            Return str
        End Try
    End Function

    Friend Function GetCPVersionFromFile(ByRef CPVerFilePath As String) As String
        'This routine is to get the version of Tornevia that a file was saved in
        Dim FileNum As Integer
        Dim VersionSaved As String
        Try
            FileNum = FreeFile()
            FileOpen(FileNum, CPVerFilePath, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            VersionSaved = LineInput(FileNum)
            FileClose(FileNum)
            Return VersionSaved
        Catch ex As Exception
            If FileNum > 0 Then FileClose(FileNum)
            ' Any failure returns "0", including a missing file or one with no lines, where
            ' LineInput reads past the end. Callers therefore always receive a version string.
            Return "0"
        End Try
    End Function

    Friend ProjectName As String
    Friend ProjectPathName As String
    Friend AppName As String
    Friend AppVer As String
    Friend AppNameVer As String
    Friend AFTAppName As String
    Friend AFTAppNameVer As String
    Friend AppDir As String
    Friend StandaloneName As String
    Friend StandaloneNameVer As String
    Friend AppVersion As String
    Friend VersionDate As String
    Friend CalcASME As Boolean         'Flag to indicate whether to calculate ASME values when writing a VB file

    Friend Const OUTPUT_OK As Integer = 0
    Friend Const OUTPUT_SEE_GENERAL As Integer = 1
    Friend Const OUTPUT_SEE_LOSSES As Integer = 2
    Friend Const OUTPUT_NA As Integer = 3
    Friend Const OUTPUT_NO_SOLUTION As Integer = 4

    Friend Const Comma As String = ","

    Friend DebugTokens As Boolean           'Flag to als protection check routine to write to the CopyPro Log file
    Friend LogUsersToFile As Boolean        'Flag to indicate whether to track freeware usage or not

    Friend USBNetworkIdleTimeMin As Long

    Friend Const DB_FLUID_UNSPECIFIED As Integer = 0
    Friend Const DB_FLUID_FATHOM As Integer = 1     'Fathom
    Friend Const DB_FLUID_TORNEVIA As Integer = 2    'Tornevia Pure Substance
    Friend Const DB_FLUID_TORNEVIA_MIXTURE As Integer = 3  'Tornevia Mixture
    ''' <summary>
    ''' These mixture basis codes reuse the values 1 and 2 from the fluid source codes above. A
    ''' stored value means nothing unless it is known which set it belongs to.
    ''' </summary>
    Friend Const DB_FLUID_FRACTION_MASS As Integer = 1    'Tornevia Mixture data type mass fraction
    Friend Const DB_FLUID_FRACTION_MOLE As Integer = 2    'Tornevia Mixture data type mole fraction

    ''' <summary>
    ''' NUM_UNITS equals the highest unit constant below (INTERNALENERGY_UNITS = 37), so it is a
    ''' last index, not a count. There are 38 unit types, numbered 0 to 37.
    ''' </summary>
    Friend Const NUM_UNITS As Integer = 37
    Friend Const MAX_UNIT_ITEMS As Integer = 46

    'Parameter anmes
    Friend Const NO_UNITS As Integer = -1
    Friend Const LENGTH_UNITS As Integer = 0
    Friend Const AREA_UNITS As Integer = 1
    Friend Const VOLUME_UNITS As Integer = 2
    Friend Const VELOCITY_UNITS As Integer = 3
    Friend Const VOLFLOWRATE_UNITS As Integer = 4
    Friend Const MASSFLOWRATE_UNITS As Integer = 5
    Friend Const PRESSURE_UNITS As Integer = 6
    Friend Const TEMPERATURE_UNITS As Integer = 7
    Friend Const DENSITY_UNITS As Integer = 8
    Friend Const POWER_UNITS As Integer = 9
    Friend Const DIAMETER_UNITS As Integer = 10
    Friend Const PRESSURE_DIFF_UNITS As Integer = 11
    Friend Const PRESSURE_ABS_UNITS As Integer = 12
    Friend Const PRESSURE_GRAD_UNITS As Integer = 13
    Friend Const HEATFLUX_UNITS As Integer = 14
    Friend Const CONDUCTIVITY_UNITS As Integer = 15
    Friend Const SPECIFICHEAT_UNITS As Integer = 16
    Friend Const CONVECTCOEFF_UNITS As Integer = 17
    Friend Const RESISTANCE_UNITS As Integer = 18
    Friend Const VISCOSITY_UNITS As Integer = 19
    Friend Const MONETARY_UNITS As Integer = 20
    Friend Const ENTHALPY_UNITS As Integer = 21
    Friend Const PERCENT_UNITS As Integer = 22
    Friend Const THERM_RESISTANCE_UNITS As Integer = 23
    Friend Const TIME_UNITS As Integer = 24
    Friend Const SPECIFIC_VOLUME_UNITS As Integer = 25
    Friend Const KINEMATIC_VISCOSITY_UNITS As Integer = 26
    Friend Const SURFACE_TENSION_UNITS As Integer = 27
    Friend Const BETA_UNITS As Integer = 28
    Friend Const HEATRATE_UNITS As Integer = 29
    Friend Const TEMPERATURE_DIFF_UNITS As Integer = 30
    Friend Const WEIGHT_PER_LENGTH_UNITS As Integer = 31
    Friend Const MASS_UNITS As Integer = 32
    Friend Const ENERGY_UNITS As Integer = 33
    Friend Const HEAD_GRADIENT_UNITS As Integer = 34
    Friend Const CV_UNITS As Integer = 35
    Friend Const ENTROPY_UNITS As Integer = 36
    Friend Const INTERNALENERGY_UNITS As Integer = 37

    ''' <summary>
    ''' 32767 is the 16-bit Short maximum, far below the .NET Integer maximum of 2147483647.
    ''' </summary>
    Friend Const MAX_INTEGER As Integer = 32767
    ''' <summary>
    ''' The SM_ values are GetSystemMetrics indexes.
    ''' </summary>
    Friend Const SM_CYCAPTION As Long = 4
    Friend Const SM_CXBORDER As Long = 5
    Friend Const SM_CYBORDER As Long = 6
    Friend Const SM_CYMENU As Long = 15
    Friend Const SM_CXFRAME As Long = 32
    Friend Const SM_CYFRAME As Long = 33

    Friend MixtureBasis As Integer          'Variable to hold whether a fluid is being specified on a mass/weight or mole/volume basis

    Friend OutputFileName As String
    Friend OutputFilePathName As String

    Friend OutputPDFFilePathName As String

    'Save the last used output printer font and style for subsequent printing
    Friend PrintFontName As String
    Friend PrintFontSize As Integer
    Friend PrintFontBold As Boolean
    Friend PrintFontItalic As Boolean

    'Information about this application
    Friend NumRecentFiles As Integer

    Friend INI_FileName As String
    Friend ProjectDir As String
    Friend HelpFile As String
    Friend HelpFilePath As String
    Friend CustomToolbarFileName As String
    Friend ToolbarCustomized As Boolean
    Friend ModelSavedFlag As Boolean
    Friend DecimalSymbol As String
    Friend ThousandSepSymbol As String


    ''' <summary>
    ''' This is ln 10 to seven significant figures, so Log10(y) = Log(y) / LN10. For y = 100 that
    ''' gives 4.605170 / 2.302585 = 2.
    ''' </summary>
    Friend Const LN10 As Double = 2.302585
    Friend Const WM_USER As Integer = &H400
    Friend Const LB_SETTABSTOPS As Integer = &H192
    Friend Const LB_SETHORIZONTALEXTENT As Integer = &H194

    'Software Protection globals-----------------------------------------------------
    Friend Enum protectmodeEnum
        protectmodeNoProtection = 0
        protectmodeHardwareKey = 1
        protectmodeToken = 2
        protectmodeNetworkKey = 3
        protectmodeUSBKey = 4
        protectmodeCrypKey = 5
        protectmodeSeminar = 6
        protectmodeELicense = 7
    End Enum

    Friend Enum copyproStateEnum
        copyproStateNotValid = 0
        copyproStateUnknown = 1
        copyproStateRequested = 2
        copyproStateNotAvailable = 3
        copyproStateNotCheckedOut = 4
        copyproStateCheckedOut = 5
    End Enum

    Friend Enum ModuleEnum
        ModuleNone = 0
        ModuleGSC = 1
        ModuleXTS = 2
        ModuleSSL = 3
        ModuleAPS = 4
        ModuleANS = 5
        ModulePFA = 6
    End Enum

    Friend Enum torneviaStatusEnum As Integer
        torneviaUnavailable = 0
        torneviaLoaded = 1
        torneviaNotNeeded = 2
    End Enum

    'What type of protection check are we performing
    Friend ProtectionCheckType As protectmodeEnum
    'What is the current type of protection for thsi Computer
    Friend ProtectionMode As protectmodeEnum
    'Time interval between protection checks (relevent to ESK mode of Protection)
    Friend ProtectCheckTime As Single
    'Enables for each type of module
    Friend ANSEnabled As Boolean
    Friend APSEnabled As Boolean
    Friend GSCEnabled As Boolean
    Friend SSLEnabled As Boolean
    Friend XTSEnabled As Boolean
    'Copy Pro Token Status fro each module so that the information can be saved 
    '  across subsequent checks that do not involve checking the dog every time
    Friend ANSTotkenState As copyproStateEnum
    Friend APSTotkenState As copyproStateEnum
    Friend GSCTotkenState As copyproStateEnum
    Friend SSLTotkenState As copyproStateEnum
    Friend XTSTotkenState As copyproStateEnum
    'State of protection specified by modulus
    Friend ProtectionModeANS As protectmodeEnum
    Friend ProtectionModeAPS As protectmodeEnum
    Friend ProtectionModeGSC As protectmodeEnum
    Friend ProtectionModeSSL As protectmodeEnum
    Friend ProtectionModeXTS As protectmodeEnum
    Friend TorneviaProtectionCheckType As protectmodeEnum
    Friend TorneviaProtectionMode As protectmodeEnum
    Friend TorneviaStatus As Integer
    Friend TorneviaVersionRequired As String

    Friend DebugCheckTime As Boolean

    Public Declare Function SetCurrentDirectory Lib "kernel32" Alias "SetCurrentDirectoryA" (ByVal lpPathName As String) As Integer
    Friend Enum sepTypeEnum
        sepTypeComma = 0
        septypeBlank = 1
        sepTypeTab = 2
        septypeBackSlash = 3
        sepTypeDoubleSpace = 4
        septypeForwardSlash = 5
        septypeColon = 6
    End Enum

    Friend Enum phaseEnum
        phaseSupercritical = -3
        phaseSuperheated = -2
        phaseSubcooled = -1
        phaseSaturatedLiquid = 0
        phaseSaturatedVapor = 1
        phaseSaturated = 2
        phaseLiquid = 3
        phaseVapor = 4
        phaseSupercriticalLiquid = 5
        phaseSupercriticalVapor = 6
    End Enum

    Friend Enum propertyEnum
        propertyUndefined = 0
        propertyPressure = 1
        propertyTemperature = 2
        propertyEnthalpy = 3
        propertyDensity = 4
        propertySpecificVolume = 5
        propertyEntropy = 6
        propertyInternalEnergy = 7
        propertyQuality = 8
        propertySaturatedLiquid = 9
        propertySaturatedVapor = 10         'Note:  not used for input
        propertyInputMax = 10               'These are NOT in alphabetical order, but rather
        propertyPhase = 11                  'in an order that meets programming needs.  DO NOT CHANGE

        propertyThermalConductivity = 12    'TRANS_PROPERTIES
        propertyViscosity = 13              'TRANS_PROPERTIES
        propertyCp = 14                     'ADDITIONAL_PROPERTIES
        propertyCv = 15                     'ADDITIONAL_PROPERTIES
        propertySonicVelocity = 16          'ADDITIONAL_PROPERTIES
        propertyGamma = 17                  'ADDITIONAL_PROPERTIES
        propertyPrandtlNumber = 18          'TRANS_PROPERTIES
        propertyCompressibilityFactor = 19  'ADDITIONAL_PROPERTIES
        propertyKinematicViscosity = 20     'TRANS_PROPERTIES
        propertyBulkModulus = 21            'ADDITIONAL_PROPERTIES
        propertyTempSat = 22                'ADDITIONAL_PROPERTIES
        propertyVaporPressure = 23          'ADDITIONAL_PROPERTIES

        propertyTSuperSub = 26

        propertySurfaceTension = 27         'ADDITIONAL_PROPERTIES
        propertyBeta = 28                   'ADDITIONAL_PROPERTIES
        propertyMolecularWeight = 29
        propertyCriticalPressure = 30
        propertyCriticalTemperature = 31
        ''' <summary>
        ''' propertyMax and propertyInputMax share values with real members: 31 with
        ''' propertyCriticalTemperature and 10 with propertySaturatedVapor. Code that switches on
        ''' the value cannot tell an alias from its twin, and in a Select Case the first matching
        ''' Case wins. No member uses 24 or 25.
        ''' </summary>
        propertyMax = 31                    'MAX property number to avoid magic numbers in code

    End Enum

    Friend Enum propsourceEnum
        propsourceASME = 0
        propsourceNBS = 1
    End Enum

    'Variables used to store default directory information
    Friend AppRD As String      'the root directory for the application
    Friend SemRD As String
    Friend AppKeyType As USBKeyMod.renveviaHASPKeyType
    Friend AppProtectionID As String
    Friend CheckTokenOnlyAtStart As Boolean 'weather or not we should only check the token when the program starts running

    Friend Enum gendebugEnum
        gendebugNone = 0
        gendebugSpecWinClose = 1
        gendebugFormUnload = 2
        gendebugSkipUnload = 3
        gendebugStatup = 4
        gendebugFileRedirect = 5
        gendebugHardKey = 6
        gendebugModelRun = 7
        gendebugSPPIDImport = 8
        gendebugJalbeliaProps = 9
        gendebugPipeSameAs = 10
        gendebugMatLib = 11
        gendebugTees = 12
        gendebugCPLoad = 13
        gendebugInterCancel = 14
    End Enum
    Friend GeneralDebugFlag As gendebugEnum  'debug flag

    Friend SeminarInstall As Boolean ' This flag get set to 1 on a Seminar Installation.
    Friend ViewerVersion As Boolean ' Is this the TorneviaViewer Version

    'This Global Variable can be modified if and when it becomes important to enable different procteciton versions of the Viewer 
    '  in different situations
    'For now, usage of this routine is designed to suppress any linkages between the Viewer and other AFT applications 
    '  so that it will operate as a standalone program
    Friend Const PVProtectionKey = "YOUR_PROTECTION_KEY"

    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Friend Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Auto marshals the path as Unicode. The directory set here changes where Windows looks for
    ''' DLLs loaded afterwards. STMCLC32.DLL is only loaded on the first call to StmProp or StmCalc,
    ''' so this must run before that call to have any effect on it.
    ''' </summary>
    Friend Declare Auto Function SetDllDirectory Lib "kernel32.dll" (ByVal lpPathName As String) As Boolean

    ''' <summary>
    ''' The text after @ is the byte count of the stdcall arguments. There are 25 ByRef parameters
    ''' at 4 bytes each, giving 100, and that only holds in a 32-bit process. Adding or removing a
    ''' parameter means changing both the list and this suffix, or the entry point will not be
    ''' found. Every value is passed by reference, so the DLL writes its outputs back into the
    ''' caller's variables.
    ''' </summary>
    <DllImport("STMCLC32.DLL", EntryPoint:="_STMPROP@100")>
    Friend Sub StmProp(ByRef IFlag As Integer, ByRef CalcOthr As Integer, ByRef Pres As Double, ByRef Temp As Double, ByRef Enth As Double, ByRef Rho As Double, ByRef Entrop As Double, ByRef Energy As Double, ByRef Qual As Double, ByRef Gibbs As Double, ByRef Cp As Double, ByRef Cv As Double, ByRef Sound As Double, ByRef TCond As Double, ByRef DVisc As Double, ByRef EnthL As Double, ByRef RhoL As Double, ByRef EntL As Double, ByRef EnrgL As Double, ByRef CpL As Double, ByRef CvL As Double, ByRef SoundL As Double, ByRef TCondL As Double, ByRef DViscL As Double, ByRef ErrFlag As Integer)
    End Sub

    ''' <summary>
    ''' Same decoration rule as StmProp: five ByRef parameters at 4 bytes each make 20.
    ''' </summary>
    <DllImport("STMCLC32.DLL", EntryPoint:="_STMCALC@20")>
    Friend Function StmCalc(ByRef i As Integer, ByRef j As Integer, ByRef k As Integer, ByRef l As Double, ByRef m As Double) As Double
    End Function

End Module
