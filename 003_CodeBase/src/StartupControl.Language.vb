' Fills every visible caption on the startup window with text in the current language, and re-lays
' out the fluid pressure and temperature inputs to fit the new label widths. UpdateFormForLanguage
' fetches each string from LanguageObj by passing a language group and an English key to
' GetLangString. It then adds fixed punctuation such as colons, ellipses, brackets and leading
' spaces outside the looked-up text, so every language gets the same punctuation. Controls that
' depend on label widths are positioned only after those labels receive their translated text.
Partial Class StartupControl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Overwrites each caption on every call rather than appending to it, so the method can run
    ''' again after a language change without text piling up. The only layout work it does is
    ''' placing the fluid pressure and temperature inputs.
    ''' </summary>
    Private Sub UpdateFormForLanguage()

        ' Holds the wider of the two fluid-condition label widths and is used only to place the
        ' input controls that follow them.
        Dim MaxWidth As Single

        ' Members that start with a dot resolve to LanguageObj here, so the calls that name
        ' LanguageObj explicitly reach the same object.
        With LanguageObj
            ' Banner captions go through GlobalMod.ToUpperAFT after translation, so the translated
            ' text is cased as well as the English key.
            PNL_OpenModelBanner.Caption = GlobalMod.ToUpperAFT(.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Open A Model"))
            ' The two leading spaces are added outside the translated string, which indents every
            ' section header by the same amount in every language.
            LBL_MyFilesHeader.Text = "  " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "My Files")
            LBL_OtherFilesHeader.Text = "  " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Other Files")
            ' The ellipsis is appended after lookup, so translations carry only the bare phrase.
            BTN_BrowseToFile.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Browse to a File") & "..."
            BTN_ShowExamples.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Browse to Examples") & "..."

            PNL_FastTrackBanner.Caption = GlobalMod.ToUpperAFT(.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Start a New Model"))
            LBL_ModulesHeader.Text = "  " & .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Activate Modules (license needed)")
            CHK_XTS.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "XTS (Time Simulation)")
            CHK_GSC.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "GSC (Goal Seek & Control)")
            ' The doubling runs on the freshly translated text, so an ampersand in any language's
            ' version is handled. Because the checkbox text is reassigned just before, repeated
            ' calls never double the ampersands twice.
            CHK_GSC.Text = CHK_GSC.Text.Replace("&", "&&")  ' To show the & in CHK_GSC.Text
            CHK_SSL.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "SSL (Settling Slurries)")
            CHK_PFA.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "PFA (Pulsation Frequency Analysis)")
            CHK_APS.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "APS (Automated Pipeline Sizing)")
            CHK_ANS.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "ANS (Automated Network Sizing)")
            ' All six module labels use the same key, so one translation covers every "no license"
            ' marker, and the square brackets are added around whatever text comes back.
            LBL_XTS.Text = "[" + .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") + "]"
            LBL_GSC.Text = "[" + .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") + "]"
            LBL_SSL.Text = "[" + .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") + "]"
            LBL_PFA.Text = "[" + .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") + "]"
            LBL_APS.Text = "[" + .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") + "]"
            LBL_ANS.Text = "[" + .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") + "]"

            LBL_WorkingFluidHeader.Text = "  " & .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Select Working Fluid")
            OPT_NoFluid.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "I Will Select Fluid Later")
            OPT_Water.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Use ASME Water")
            OPT_RecentFluid.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Select A Recently Used Fluid")
            ' Pressure is looked up in the GENERAL group, while Temperature comes from
            ' SYSTEM_PROPERTIES. Keys are found per group, so the group must match where the
            ' string is stored.
            LBL_FluidPressure.Text = .GetLangString(LangGroupEnum.langgroupGENERAL, "Pressure") & ":"
            LBL_FluidTemperature.Text = .GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Temperature") & ":"
            CHK_HeatTransfer.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Model Heat Transfer")

            ' Widths are read here, after both labels have received their translated text, so the
            ' inputs line up against the current captions. For example, if the pressure label is
            ' 60 wide and the temperature label 90, MaxWidth is 90.
            MaxWidth = Math.Max(LBL_FluidPressure.Width, LBL_FluidTemperature.Width)
            ' Puts the pressure input 4 units past the wider label, measured from the pressure
            ' label's left edge. With that label at Left 10 and MaxWidth 90, TXT_Pressure.Left
            ' becomes 104.
            TXT_Pressure.Left = LBL_FluidPressure.Left + MaxWidth + 4
            ' Places the unit selector 4 units past the right edge of the pressure input. With the
            ' input at 104 and 80 wide, CMB_PressureUnits.Left becomes 188.
            CMB_PressureUnits.Left = TXT_Pressure.Left + TXT_Pressure.Width + 4
            ' The temperature row copies the pressure row's columns, so both inputs and both unit
            ' selectors stay vertically aligned, however the two labels differ in width.
            TXT_Temperature.Left = TXT_Pressure.Left
            CMB_TemperatureUnits.Left = CMB_PressureUnits.Left

            LBL_ModelingPrefHeader.Text = "  " & .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Modeling Preferences")
            BTN_BuildModel.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Start Building Model")

            ' Extra workspace tabs
            PNL_GettingStartedBanner.Caption = GlobalMod.ToUpperAFT(.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Resources"))
            ' The same two-space indent used for the other section headers is applied to each
            ' header in the resources area.
            LBL_UserSetupHeader.Text = "  " & .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "User Setup")
            ' The LLBL controls get plain text here, and the whole caption is replaced by the
            ' translated phrase.
            LLBL_LatestRelease.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Check for Latest Release")
            LBL_CurrentlyUsing.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "You are Currently Using") + ":"
            LLBL_Subscriptions.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Subscribe to Receive Notifications")
            LBL_QuickStartHeader.Text = "  " & .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Quick Start Guides")
            LBL_QuickStartGuide.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Open PDF Guide")
            LBL_QSVideo.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Watch Video (internet)")
            LBL_HelpFilesHeader.Text = "  " & .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Help Files")
            LBL_OpenHelpFile.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Open Help File")
            LBL_OpenExampleHelpFile.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Open Example Help File with Descriptions")
            LBL_VideoHeader.Text = "  " & .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Video Tutorials")
            LLBL_OnlineTutorials.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Show List of Available Online Video Tutorials (internet)")
            LLBL_CustomSetup.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Setup and Customization")


            'The modeling preferences tabs
            PNL_ModelingPrefPanelBanner.Caption = GlobalMod.ToUpperAFT(.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Modeling Preferences"))
            FRM_UnitSystem.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Unit System")
            OPT_UnitSystem_US.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "US Only")
            OPT_UnitSystem_Metric.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Metric Only")
            OPT_UnitSystem_BothUS.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Both with US Defaults")
            OPT_UnitSystem_BothMetric.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Both with Metric Defaults")
            ' The text assigned here is replaced later in this method by the "Update Output
            ' Control with Unit Selection" string, so that later text is what the checkbox finally
            ' shows.
            CHK_UpdateOutputControl.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Update Output Control with Preferred Units")

            FRM_UnitSystem.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Unit System")
            OPT_UnitSystem_US.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "US Only")
            OPT_UnitSystem_BothUS.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Both with US Defaults")
            OPT_UnitSystem_Metric.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Metric Only")
            OPT_UnitSystem_BothMetric.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Both with Metric Defaults")

            FRM_UnitFilter.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Filter")
            OPT_UnitsAll.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "All Units")
            OPT_UnitsCommon.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Common Only")
            OPT_UnitsCommonPlusIndustry.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Common Plus Selected Industries")
            CHK_UnitsPetroleum.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Petroleum")
            CHK_UnitsPipeline.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Pipeline")
            CHK_UnitsCivil.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Civil")
            CHK_UnitsDucting.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Ducting")
            CHK_UnitsSlurry.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Slurry")
            CHK_UnitCompressedAir.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Compressed Air")
            CHK_UpdateOutputControl.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Update Output Control with Unit Selection")
            ' The caret markers around the caption are added outside the lookup and so appear
            ' unchanged in every language.
            BTN_ShowSampleUnit.Text = "^^ " + .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Show Sample Units") + " ^^"

            LBL_OutputLanguage.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Language for the Output, Graph Results, Visual Report, Menus and Startup Window")

            FRM_PipeDrawingMode.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Pipe Drawing Mode")
            OPT_DrawMode2D.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "2D Freeform")
            OPT_DrawModeIsometric.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Isometric")
            CHK_ShowGrid.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Show Grid")
            LBL_DefaultMaterial.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Select the Default Pipe Material")
            LBL_PipeMatNote.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Note: The pipe materials can be selected using the Database Manager")

            ' This frame's caption is set through its AFTText property rather than Text.
            FRM_EnableNFPA.AFTText = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Enable NFPA")

            FRM_Configuration.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Configuration")
            OPT_QuickEasy.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Quick and Easy")
            OPT_Exhaustive.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Exhaustive")

            FRM_InitialValues.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Initial Values")
            ' Colons for the initial-value labels are appended after translation, matching the
            ' fluid-condition labels above.
            LBL_HWValue.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Hazen Williams Value") + ":"
            ' The label name is used exactly as declared in the form, so renaming it needs the
            ' designer file changed too.
            LBL_AbmientPressure.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Ambient Pressure") + ":"

            LBL_SettingsAppConfig.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Note: For complete preferences, select User Options from the Tools menu")
            BTN_RememberPreferences.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Remember My Preferences and Hide")
            BTN_Discard.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Discard and Hide")
            CHK_DontShowAgain.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Don't Show This Startup Window Again")
            BTN_GoToWorkspace.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Just Go To The Workspace")
            LBL_StudentVersion.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "NOT FOR COMMERCIAL USE")

            'The buttons to select what areas are shown
            BTN_Modify.Text = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Modify") + " >>"
            ' Navigation captions are assigned through Caption, and the Units entry is looked up
            ' in the GENERAL group, not the startup group.
            NavBarUnits.Caption = .GetLangString(LangGroupEnum.langgroupGENERAL, "Units")
            NavBarLanguage.Caption = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Language")
            NavBarWorkspace.Caption = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "2D or Isometric Workspace")
            NavBarPipeMaterial.Caption = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Pipe Material")
            NavBarNFPA.Caption = .GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "NFPA Settings")
        End With
    End Sub

End Class
