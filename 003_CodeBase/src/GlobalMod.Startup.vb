' Names of the pipe-network program that the start-up dialog (StartupControl) reads and sets: the
' output languages, the recently used fluids, the module licence checks and the preferences it saves
' (read back at the program's start).
Partial Module GlobalMod

    ''' <summary>The output languages (LanguageObj.OutputLanguage); a user-defined language file is 99.</summary>
    Friend Enum languageNames As Integer
        English = 0
        French = 1
        Spanish = 2
        German = 3
        Italian = 4
        Portugese = 5
        Chinese = 6
        SpanishIberian = 7
        UserDefined = 99
    End Enum

    ''' <summary>The units a Fast-Track model starts with (StartupControl.FastTrackFlags.UnitType).</summary>
    Friend Enum UnitTypeFlagEnum As Integer
        UseIP = 0
        UseUS = 1
        UseMetric = 2
    End Enum

    ''' <summary>The fluid databases (packages) of a recent fluid's FluidDBType, by their CFluid.FluidType numbers.</summary>
    Friend Enum FluidPackageEnum As Integer
        fldpkgAFT = FLUIDDBAFTSTANDARD
        fldpkgTorneviaWater = FLUIDDBTORNEVIA
        fldpkgTorneviaIAP97 = FLUIDDBTORNEVIAPUNIT
        fldpkgSteamCalc = FLUIDDBASMESTEAM
        fldpkgBayerIX = FLUIDDBBAYERLIQUOR
        fldpkgREFPROP_EOS = FLUIDDBREFPROPSINGLE
        fldpkgREFPROP_TABLE = FLUIDDBREFPROPMIX
    End Enum

    Friend PFATotkenState As copyproStateEnum

    ''' <summary>Set by the start when no INI file was found: the start-up dialog then opens on its preferences.</summary>
    Friend INIFileNotFound As Boolean

    ''' <summary>A recently used fluid: its database, name, the pressure and temperature it was used at, heat transfer (ModelHT 2).</summary>
    Friend Structure RecentFluidInfo
        Dim FluidDBType As Integer
        Dim Name As String
        Dim Pressure As Single
        Dim PressureUnits As String
        Dim Temperature As Single
        Dim TemperatureUnits As String
        Dim ModelHT As Integer
    End Structure

    ''' <summary>The recently used fluids, 1 to UBound (entry 0 is not used).</summary>
    Friend RecentFluidList(0) As RecentFluidInfo

    ''' <summary>
    ''' Looks for a licence of module ModuleID as the application's own check does: USB key, then
    ''' CrypKey, then eLicense. Sets the module's token state (checked out or not available) and its
    ''' enable where it has one; with ShowMessages the checks' log is shown when no licence is found.
    ''' </summary>
    Friend Sub FindValidModuleProtection(ByVal ModuleID As ModuleEnum, ByVal ShowMessages As Boolean)
        Dim Product As renveviaHASPProdNumEnum
        Dim Message As String = "", ErrorCode As String = ""
        Dim Status As CopyControl.cccheckEnum
        Dim KeyError, NumNetUsers, ProdSerialNum As Integer
        Dim KeyType As USBKeyMod.renveviaHASPKeyType
        Dim Found As Boolean

        Select Case ModuleID
            Case ModuleEnum.ModuleGSC : Product = renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC
            Case ModuleEnum.ModuleXTS : Product = renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS
            Case ModuleEnum.ModuleSSL : Product = renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL
            Case ModuleEnum.ModuleAPS : Product = renveviaHASPProdNumEnum.renveviaHASPProdNumFthAPS
            Case ModuleEnum.ModuleANS : Product = renveviaHASPProdNumEnum.renveviaHASPProdNumFthANS
            Case ModuleEnum.ModulePFA : Product = renveviaHASPProdNumEnum.renveviaHASPProdNumImpPFA
            Case Else : Exit Sub
        End Select

        LogIntoUSBKey(0, Product, Message, Status, KeyError, KeyType, NumNetUsers, ProdSerialNum, False)
        Found = Status = CopyControl.cccheckEnum.cccheckTokenFound
        If Not Found AndAlso CrypKeyInitialized Then Found = CheckCrypKey(0, Product, Message, ErrorCode, 0, 0)
        If Not Found Then Found = elMod.CheckELicense(3, Product, Message, ErrorCode)

        Dim State As copyproStateEnum = If(Found, copyproStateEnum.copyproStateCheckedOut, copyproStateEnum.copyproStateNotAvailable)
        Select Case ModuleID
            Case ModuleEnum.ModuleGSC : GSCTotkenState = State : GSCEnabled = Found
            Case ModuleEnum.ModuleXTS : XTSTotkenState = State : XTSEnabled = Found
            Case ModuleEnum.ModuleSSL : SSLTotkenState = State : SSLEnabled = Found
            Case ModuleEnum.ModuleAPS : APSTotkenState = State : APSEnabled = Found
            Case ModuleEnum.ModuleANS : ANSTotkenState = State : ANSEnabled = Found
            Case ModuleEnum.ModulePFA : PFATotkenState = State
        End Select
        If Not Found And ShowMessages And Message <> "" Then ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' Shows a module's licence state on its check box and label: checked out keeps the box and hides
    ''' the label; otherwise the box is cleared and the label tells that no licence is available.
    ''' </summary>
    Friend Sub SetModuleInfo(ByVal ModuleID As ModuleEnum, ByVal ModuleCheck As CheckBox, ByVal ModuleLabel As Label, ByVal State As copyproStateEnum)
        If State = copyproStateEnum.copyproStateCheckedOut Then
            ModuleLabel.Visible = False
        Else
            ModuleCheck.Checked = False
            ModuleLabel.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") & "]"
            ModuleLabel.Visible = True
        End If
    End Sub

    ''' <summary>Opens the quick start video of the unit system in the browser.</summary>
    Friend Function LaunchWebVideos(ByVal UnitSystem As Integer) As Boolean
        Dim Video As String = If(UnitSystem = Units.unitsystemEnum.unitsystemMetric, "metric", "english")
        Return LaunchApp("https://www.vendor.example/learning-center/quick-start-video-" & Video, 1, False, "")
    End Function

    ''' <summary>Makes Target hold the items of Source, in order.</summary>
    Friend Sub CopyListToList(ByVal Source As List(Of Integer), ByVal Target As List(Of Integer))
        Target.Clear()
        Target.AddRange(Source)
    End Sub

    ''' <summary>Writes the NFPA preferences to the INI file.</summary>
    Friend Sub Write_INI_GeneralPref()
        With GeneralPref
            WritePrivateProfileString("General Preferences", "NFPA Access Mode", CStr(.NFPAAccessMode), INI_FileName)
            WritePrivateProfileString("General Preferences", "NFPA HW Value", CStr(.NFPAHWValue), INI_FileName)
            WritePrivateProfileString("General Preferences", "NFPA Ambient Pressure", CStr(.NFPAAmbientPressure) & "," & .NFPAAmbientPressureUnits, INI_FileName)
        End With
    End Sub

    ''' <summary>Writes the workspace's pipe drawing mode and grid to the INI file.</summary>
    Friend Sub Write_INI_WorkspacePref()
        WritePrivateProfileString("Workspace Preferences", "Pipe Draw Mode", CStr(WorkspacePref.PipeDrawMode), INI_FileName)
        WritePrivateProfileString("Workspace Preferences", "Show Grid", CStr(CInt(WorkspacePref.ShowGrid)), INI_FileName)
    End Sub

    ''' <summary>Writes the default pipe material and the unit defaults, filter and industries to the INI file.</summary>
    Friend Sub Write_INI_ParamPref()
        With ParameterData
            WritePrivateProfileString("Parameter Preferences", "Default Material", .DefaultMaterial, INI_FileName)
            WritePrivateProfileString("Parameter Preferences", "SI Default", CStr(CInt(.SIDefault)), INI_FileName)
            WritePrivateProfileString("Parameter Preferences", "Unit Filter", CStr(.UnitFilter), INI_FileName)
            WritePrivateProfileString("Parameter Preferences", "Unit Industries", String.Join(",", .UnitIndustries), INI_FileName)
        End With
    End Sub

    ''' <summary>Writes the output language and the user's language file to the INI file.</summary>
    Friend Sub Write_INI_Language()
        WritePrivateProfileString("Language", "Output Language", CStr(LanguageObj.OutputLanguage), INI_FileName)
        WritePrivateProfileString("Language", "User File", LanguageObj.UserFileName, INI_FileName)
    End Sub

    ''' <summary>
    ''' Reads back, as the program's start does, what the writers above keep in the INI file: the NFPA,
    ''' workspace, parameter (default pipe material, metric defaults, unit filter and industries) and
    ''' language preferences, and loads the language. A key not in the INI file keeps its value.
    ''' </summary>
    Friend Sub Read_INI_Preferences()
        With GeneralPref
            .NFPAAccessMode = CInt(ReadINIValue("General Preferences", "NFPA Access Mode", CStr(.NFPAAccessMode)))
            .NFPAHWValue = CSng(ReadINIValue("General Preferences", "NFPA HW Value", CStr(.NFPAHWValue)))
            Dim Ambient() As String = ReadINIValue("General Preferences", "NFPA Ambient Pressure", CStr(.NFPAAmbientPressure) & "," & .NFPAAmbientPressureUnits).Split(","c)
            .NFPAAmbientPressure = CSng(Ambient(0)) : .NFPAAmbientPressureUnits = Ambient(1)
        End With
        WorkspacePref.PipeDrawMode = CInt(ReadINIValue("Workspace Preferences", "Pipe Draw Mode", CStr(WorkspacePref.PipeDrawMode)))
        WorkspacePref.ShowGrid = CInt(ReadINIValue("Workspace Preferences", "Show Grid", CStr(CInt(WorkspacePref.ShowGrid)))) <> 0
        With ParameterData
            .DefaultMaterial = ReadINIValue("Parameter Preferences", "Default Material", .DefaultMaterial)
            .SIDefault = CInt(ReadINIValue("Parameter Preferences", "SI Default", CStr(CInt(.SIDefault)))) <> 0
            .UnitFilter = CInt(ReadINIValue("Parameter Preferences", "Unit Filter", CStr(.UnitFilter)))
            Dim Industries As String = ReadINIValue("Parameter Preferences", "Unit Industries", String.Join(",", .UnitIndustries))
            .UnitIndustries = New List(Of Integer)(Industries.Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(Industry) CInt(Industry)))
        End With
        LanguageObj.OutputLanguage = CInt(ReadINIValue("Language", "Output Language", CStr(LanguageObj.OutputLanguage)))
        LanguageObj.UserFileName = ReadINIValue("Language", "User File", LanguageObj.UserFileName)
        LanguageObj.UpdateLanguage(False, True)
    End Sub

    Private Function ReadINIValue(ByVal Section As String, ByVal Key As String, ByVal CurrentValue As String) As String
        Dim Value As New System.Text.StringBuilder(1024)
        GetPrivateProfileString(Section, Key, CurrentValue, Value, Value.Capacity, INI_FileName)
        Return Value.ToString()
    End Function

End Module
