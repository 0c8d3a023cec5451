' Drives the model-preferences panel of the startup form: it fills the unit-system, unit-filter,
' industry, language, drawing-mode, default-material and ambient-pressure controls from COMPDATA
' and the UNITS tables, and its event handlers write the user's choices straight back into
' COMPDATA.ParameterData and the live UNITS families. LoadModelPrefPanel first snapshots the unit
' families, the preferred units and a few parameter fields, so that RestoreUnitConfig and
' RestoreSomeParamData can undo what the user tried. The snapshots must come before any control is
' set, because setting Checked fires handlers that change the live data. The unit-system handlers
' share PreviousUnitSystemOption and LoadFlag to decide when ResetPreferredUnits puts the saved
' preferred units back. CheckForOutputControlUnitChange may ask the user through a dialog whether
' to keep unit changes that affect output-control units, and a few small handlers manage an alert
' panel and its arrow image.
Partial Friend Class StartupControl
    Inherits System.Windows.Forms.Form

#Region "Private Variables"

    ''' <summary>
    ''' Value-type bundle of feature toggles, unit choices and working-fluid settings (database,
    ''' name, index, temperature and pressure with their unit strings); being a Structure, it is
    ''' copied on assignment, so changing a copy leaves the original unchanged.
    ''' </summary>
    Friend Structure FastTrackFlags
        Dim UseXTS As Boolean
        Dim UseGSC As Boolean
        Dim UseSSL As Boolean
        Dim UsePFA As Boolean
        Dim UseAPS As Boolean
        Dim UseANS As Boolean
        Dim UnitType As Integer
        Dim MetricDefaults As Boolean
        Dim SetUnitDefault As Boolean
        Dim WorkingFluidOption As Integer
        Dim WorkingFluidDB As Integer
        Dim WorkingFluidName As String
        Dim WorkingFluidIndex As Integer
        Dim FluidTemperature As Single
        Dim FluidTemperatureUnits As String
        Dim FluidPressure As Single
        Dim FluidPressureUnits As String
        Dim ModelHeatTransfer As Boolean

    End Structure

    ''' <summary>
    ''' Each member has an explicit value from 0 to 5, so reordering the members does not change the
    ''' integers they stand for.
    ''' </summary>
    Friend Enum FormExitOptions As Integer
        startupWorkspace = 0
        startupOpenModel = 1
        startupFastTrackModel = 2
        startupUserSetup = 3
        startupLatestRelease = 4
        startupHelpGuides = 5
    End Enum

#End Region

#Region "Load Model Preferences Panel"
    ''' <summary>
    ''' The two snapshots below are taken first on purpose: most Checked assignments later in this
    ''' method can raise a CheckedChanged handler that rewrites UNITS and COMPDATA.ParameterData,
    ''' and the restore routines copy back only what was saved here.
    ''' </summary>
    Private Sub LoadModelPrefPanel()

        'Save the 'real' units configuration for later, and work with a copy.
        SaveUnitConifg()

        'Save Param Data (user hasn't yet changed it at this point).  If user just experiments and selects not change,
        ' then we'll revert it when we leave STARTUP
        SaveSomeParamData()

        ' Set select options for Unit Systems in Model Preferences Tabpages

        Select Case COMPDATA.ParameterData.UnitSystem
            Case UNITS.unitsystemEnum.unitsystemEnglish
                OPT_UnitSystem_US.Checked = True
            Case UNITS.unitsystemEnum.unitsystemMetric
                OPT_UnitSystem_Metric.Checked = True
            ' The combined system maps to two radio buttons: SIDefault True selects the
            ' metric-first one, False the US-first one. A UnitSystem value outside these three
            ' cases leaves every button as it was.
            Case UNITS.unitsystemEnum.unitsystemBoth
                If COMPDATA.ParameterData.SIDefault Then
                    OPT_UnitSystem_BothMetric.Checked = True
                Else
                    OPT_UnitSystem_BothUS.Checked = True
                End If
        End Select

        ' A Common filter with an empty industry list shows plain Common, and a Common filter with
        ' any industry shows Common-plus-industry. Every other filter value shows All.
        If COMPDATA.ParameterData.UnitFilter = UNITS.unitcommonlevelEnum.unitcommonlevelCommon Then
            If COMPDATA.ParameterData.UnitIndustries.Count = 0 Then
                OPT_UnitsCommon.Checked = True
            Else
                OPT_UnitsCommonPlusIndustry.Checked = True
            End If
        Else
            OPT_UnitsAll.Checked = True
        End If
        ' Load unit industry sets
        If COMPDATA.ParameterData.UnitIndustries.Contains(0) Then
            ' Industry ids 0 to 5 map one to one onto the six checkboxes. Setting a box can run
            ' its handler, but that handler only adds an id that is missing or removes one that is
            ' present, so mirroring the list here adds no duplicates.
            CHK_UnitsPetroleum.Checked = True
        Else
            CHK_UnitsPetroleum.Checked = False
        End If

        If COMPDATA.ParameterData.UnitIndustries.Contains(1) Then
            CHK_UnitsCivil.Checked = True
        Else
            CHK_UnitsCivil.Checked = False
        End If

        If COMPDATA.ParameterData.UnitIndustries.Contains(2) Then
            CHK_UnitsPipeline.Checked = True
        Else
            CHK_UnitsPipeline.Checked = False
        End If

        If COMPDATA.ParameterData.UnitIndustries.Contains(3) Then
            CHK_UnitsDucting.Checked = True
        Else
            CHK_UnitsDucting.Checked = False
        End If

        If COMPDATA.ParameterData.UnitIndustries.Contains(4) Then
            CHK_UnitsSlurry.Checked = True
        Else
            CHK_UnitsSlurry.Checked = False
        End If

        If COMPDATA.ParameterData.UnitIndustries.Contains(5) Then
            CHK_UnitCompressedAir.Checked = True
        Else
            CHK_UnitCompressedAir.Checked = False
        End If

        BTN_ShowSampleUnit.Checked = False 'So that it always comes up unchecked

        ' Add language options to List
        LST_Lanquage.BindStart()
        With LST_Lanquage
            ' English is added without a file check and carries item data 0. The other languages
            ' carry their loop index 1 to 7 as item data and are listed only when their XML file
            ' is found.
            .AFTListAdd(LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupMENUS, "English", "", "", "", ""), 0&)
            Dim language As String
            Dim TmpFilePath As String
            Dim valString As String
            For X As Integer = 1 To 7
                Select Case X
                    Case 1
                        TmpFilePath = "FRENCH.XML"
                        language = LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupMENUS, "French", "", "", "", "")
                    Case 2
                        TmpFilePath = "SPANISH LATIN.XML"
                        language = LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupMENUS, "Spanish (Latin American)", "", "", "", "")
                    Case 3
                        TmpFilePath = "GERMAN.XML"
                        language = LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupMENUS, "German", "", "", "", "")
                    Case 4
                        TmpFilePath = "ITALIAN.XML"
                        language = LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupMENUS, "Italian", "", "", "", "")
                    Case 5
                        TmpFilePath = "PORTUGUESE.XML"
                        language = LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupMENUS, "Portuguese", "", "", "", "")
                    Case 6
                        TmpFilePath = "CHINESE.XML"
                        language = LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupMENUS, "Chinese", "", "", "", "")
                    Case 7
                        TmpFilePath = "SPANISH IBERIAN.XML"
                        language = LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupMENUS, "Spanish (Iberian)", "", "", "", "")
                End Select


                ' FileExists tests the path returned by BuildFilePath, not the bare file name.
                valString = Common.BuildFilePath(TmpFilePath, 1, 0)

                If Common.FileExists(valString) Then
                    .AFTListAdd(language, X)
                End If
            Next X
            ' Check if there is a user-defined file to load
            If Not String.IsNullOrEmpty(LanguageObj.UserFileName) Then
                ' A user-defined language file gets item data 99, which keeps it apart from the
                ' built-in values 0 to 7.
                valString = Common.BuildFilePath(LanguageObj.UserFileName, 1, 0)
                If Common.FileExists(valString) Then
                    language = LanguageObj.GetUserLanguage()
                    .AFTListAdd(language, 99)
                End If
            End If

        End With
        LST_Lanquage.BindEnd()
        ' The selection is made after BindEnd, once every language that passed its file check is
        ' in the list.
        LST_Lanquage.AFTListSetSelectedItem(LanguageObj.OutputLanguage, True)

        '  Set control values for Drawing Mode option
        If COMPDATA.WorkspacePref.PipeDrawMode = GlobalMod.PipeDrawModeEnum.Isometric Then
            ' Any drawing mode other than Isometric is shown as 2D.
            OPT_DrawModeIsometric.Checked = True
        Else
            OPT_DrawMode2D.Checked = True
        End If
        '  Set control values for Show Grid option
        If COMPDATA.WorkspacePref.ShowGrid = True Then
            CHK_ShowGrid.Checked = True
        Else
            CHK_ShowGrid.Checked = False
        End If


        ' Add default materials to List
        With LST_DefaultMaterial

            .BindStart()
            ' The "(None)" entry sits at index 0 with item data -1. Materials use the 1-based
            ' indexes 1 to NumberOfPipeMaterials, so each item's data matches its PipeMaterialList
            ' index.
            .AFTListAdd("(" & LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupGENERAL, "None", "", "", "", "") & ")", -1&)

            For intcount = 1 To COMPDATA.NumberOfPipeMaterials
                .AFTListAdd(COMPDATA.PipeMaterialList(intcount).Name, intcount)
            Next intcount
            .BindEnd()
            ' Index 0 ("None") is the default. It is replaced only when a DefaultMaterial name is
            ' stored.
            LST_DefaultMaterial.SelectedIndex = 0
            If Not Common.EmptyString(COMPDATA.ParameterData.DefaultMaterial) Then
                LST_DefaultMaterial.AFTListSetSelectedItem(COMPDATA.ParameterData.DefaultMaterial, True)
            End If
        End With

        ' The units combo has to be filled before Change_ComboBox_ListIndex below tries to select
        ' a unit in it.
        Load_PressureAbsolute_Units(CMB_AmbientPressureUnits)

        'Load NFPA Options
        Select Case COMPDATA.GeneralPref.NFPAAccessMode
            ' The Unavailable access mode switches the frame off. Every other mode switches it on
            ' and fills its two fields.
            Case GlobalMod.NFPAmodeEnum.NFPAmodeUnavailable
                FRM_EnableNFPA.AFTCheckAndInitialize = False
            Case Else

                FRM_EnableNFPA.AFTCheckAndInitialize = True
                ' A stored value of zero or less is not shown; the field falls back to the text
                ' "120".
                If COMPDATA.GeneralPref.NFPAHWValue > 0 Then
                    TXT_HWValue.Text = COMPDATA.GeneralPref.NFPAHWValue.ToString
                Else
                    TXT_HWValue.Text = "120"
                End If

                ' The stored pressure is shown only when its saved unit string is found in the
                ' combo. Otherwise the value "1" is paired with "atm" so that number and unit stay
                ' consistent.
                If Change_ComboBox_ListIndex(CMB_AmbientPressureUnits, COMPDATA.GeneralPref.NFPAAmbientPressureUnits.Trim, False, False, False) Then
                    TXT_AmbientPressure.Text = ToSTR(COMPDATA.GeneralPref.NFPAAmbientPressure)
                Else
                    TXT_AmbientPressure.Text = "1"
                    Change_ComboBox_ListIndex(CMB_AmbientPressureUnits, "atm", False, False, False)
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Captures the four fields that the unit handlers in this file change. SaveUnitSystem and
    ''' SaveSIDefault are also read by CheckForOutputControlUnitChange, so this must run before that
    ''' function.
    ''' </summary>
    Private Sub SaveSomeParamData()
        With COMPDATA.ParameterData
            SaveUnitSystem = .UnitSystem
            SaveSIDefault = .SIDefault
            SaveUnitFilter = .UnitFilter
            CopyListToList(.UnitIndustries, SaveUnitIndustries)
        End With
    End Sub

    ''' <summary>
    ''' Mirror of SaveSomeParamData: copies the same four fields back the other way, undoing the
    ''' unit-system, filter and industry choices made since the snapshot.
    ''' </summary>
    Private Sub RestoreSomeParamData()
        With COMPDATA.ParameterData
            .UnitSystem = SaveUnitSystem
            .SIDefault = SaveSIDefault
            .UnitFilter = SaveUnitFilter
            CopyListToList(SaveUnitIndustries, .UnitIndustries)
        End With
    End Sub


    ' ******************** BEGIN: Configure Units System to get a valid preference frm START UP  *************** 
    '  This code does the following:
    '      1) Keeps a separate copy of the unit system when entering a START UP.
    '      2) Load this copy with the previous setting for SPECIFIC PREFS, and for USER SETUP switching.
    '      3) If the OPT TO CONTIUOUS WORK IN PREFS (LAST) is not chose, restore from 1.
    ' *********************************************** 
    Private Sub SaveUnitConifg()
        ' When EXE_Mode is set, an error inside the copy loop is skipped and the loop goes on.
        ' Otherwise the error is raised to the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim PIndex As Integer

        ' Each slot gets a new CUnitFamily, so the snapshot is a separate object from the live
        ' family. mvarSavePreferredUnits is not resized here, so its bounds must already cover
        ' indexes 0 to NumUnitsFamilies - 1.
        ReDim mvarSaveUnitFamily(UNITS.NumUnitsFamilies)
        For PIndex = 0 To UNITS.NumUnitsFamilies - 1
            mvarSaveUnitFamily(PIndex) = New CUnitFamily
            mvarSaveUnitFamily(PIndex).CopyMeFrom(UNITS.UnitFamily(PIndex))
            mvarSavePreferredUnits(PIndex) = COMPDATA.ParameterData.PreferredUnits(PIndex)
        Next PIndex

    End Sub

    ''' <summary>
    ''' Copies the snapshot back into the existing live families and preferred units. This depends
    ''' on SaveUnitConifg having filled mvarSaveUnitFamily first.
    ''' </summary>
    Private Sub RestoreUnitConfig()
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim PIndex As Integer
        For PIndex = 0 To UNITS.NumUnitsFamilies - 1
            UNITS.UnitFamily(PIndex).CopyMeFrom(mvarSaveUnitFamily(PIndex))
            COMPDATA.ParameterData.PreferredUnits(PIndex) = mvarSavePreferredUnits(PIndex)
        Next PIndex

    End Sub

    ' *******************END Configure Units System to get a valid preference frm START UP  *************** 

#End Region

    ' Units CheckChanged
    Private Sub OPT_UnitSystem_US_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_US.CheckedChanged
        ' Unchecking a radio button also raises CheckedChanged, so only the newly checked button
        ' acts. The steps run in a set order: rebuild the unit system, narrow it with the filter,
        ' then layer the chosen industry units on top.
        If OPT_UnitSystem_US.Checked = False Then Exit Sub
        ' Set main units system configuration
        Call UNITS.ResetUnitSystem(UNITS.unitsystemEnum.unitsystemEnglish, False)
        'Re-apply available units setting.
        UNITS.FilterUnits(COMPDATA.ParameterData.UnitFilter)
        'Display only selected industries.
        UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)

        ' PreviousUnitSystemOption codes are 1 US, 2 Metric, 3 Both-US and 4 Both-Metric. Here the
        ' saved preferred units are reapplied during load or when coming from 3. For example, 3 to
        ' 1 resets them, while 2 to 1 does not.
        If LoadFlag Or PreviousUnitSystemOption = 3 Then
            ' Apply original default preferences, as necessary
            ResetPreferredUnits()
        End If
        PreviousUnitSystemOption = 1

    End Sub

    ''' <summary>
    ''' The second ResetUnitSystem argument is True for the metric choices and False for the US
    ''' ones.
    ''' </summary>
    Private Sub OPT_UnitSystem_Metric_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_Metric.CheckedChanged
        If OPT_UnitSystem_Metric.Checked = False Then Exit Sub
        'Set main units system configuration
        Call UNITS.ResetUnitSystem(UNITS.unitsystemEnum.unitsystemMetric, True)
        'Re-apply available units setting.
        UNITS.FilterUnits(COMPDATA.ParameterData.UnitFilter)
        'Display only selected industries.
        UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
        ' Reapplies the saved preferred units during load or when coming from Both-Metric (4). The
        ' handler then records 2.
        If LoadFlag Or PreviousUnitSystemOption = 4 Then
            ' Apply original default preferences, as necessary
            ResetPreferredUnits()
        End If
        PreviousUnitSystemOption = 2

    End Sub

    Private Sub OPT_UnitSystem_BothUS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_BothUS.CheckedChanged
        If OPT_UnitSystem_BothUS.Checked = False Then Exit Sub
        'Set main units system configuration
        Call UNITS.ResetUnitSystem(unitsystemEnum.unitsystemBoth, False)
        'Re-apply available units setting.
        UNITS.FilterUnits(COMPDATA.ParameterData.UnitFilter)
        'Display only selected industries.
        UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
        ' Reapplies the saved preferred units during load or when coming from US (1). The handler
        ' then records 3.
        If LoadFlag Or PreviousUnitSystemOption = 1 Then
            ' Apply original default preferences, as necessary
            ResetPreferredUnits()
        End If
        PreviousUnitSystemOption = 3

    End Sub

    Private Sub OPT_UnitSystem_BothMetric_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_BothMetric.CheckedChanged
        If OPT_UnitSystem_BothMetric.Checked = False Then Exit Sub
        'Set main units system configuration
        Call UNITS.ResetUnitSystem(UNITS.unitsystemEnum.unitsystemBoth, True)
        'Re-apply available units setting.
        UNITS.FilterUnits(COMPDATA.ParameterData.UnitFilter)
        'Display only selected industries.
        UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
        ' Reapplies the saved preferred units during load or when coming from Metric (2). The
        ' handler then records 4.
        If LoadFlag Or PreviousUnitSystemOption = 2 Then
            ' Apply original default preferences, as necessary
            ResetPreferredUnits()
        End If
        PreviousUnitSystemOption = 4

    End Sub

    ''' <summary>
    ''' UnitFilter is set before ClearAllUnitIndustries runs. Each checkbox that the clear unchecks
    ''' reapplies FilterUnits with COMPDATA.ParameterData.UnitFilter, so those handlers already use
    ''' the Complete level.
    ''' </summary>
    Private Sub OPT_UnitsComplete_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitsAll.CheckedChanged
        If OPT_UnitsAll.Checked = False Then Exit Sub
        ' Modify parameter data record
        COMPDATA.ParameterData.UnitFilter = UNITS.unitcommonlevelEnum.unitcommonlevelComplete
        ' Modify main memory
        UNITS.FilterUnits(unitcommonlevelEnum.unitcommonlevelComplete)
        ' Remove industry sets from parameter data record and main memory
        ClearAllUnitIndustries()
        ' Disable unit industries panels
        FRM_UnitIndustry.Enabled = False
    End Sub

    ''' <summary>
    ''' Same sequence as the All handler, but at the Common level; unchecked industry boxes reapply
    ''' the Common filter.
    ''' </summary>
    Private Sub OPT_UnitsCommon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitsCommon.CheckedChanged
        If OPT_UnitsCommon.Checked = False Then Exit Sub
        ' Modify parameter data record
        COMPDATA.ParameterData.UnitFilter = UNITS.unitcommonlevelEnum.unitcommonlevelCommon
        ' Modify main memory
        UNITS.FilterUnits(unitcommonlevelEnum.unitcommonlevelCommon)
        ' Remove industry sets from parameter data record and main memory
        ClearAllUnitIndustries()
        ' Disable unit industries panels
        FRM_UnitIndustry.Enabled = False
    End Sub

    ' NOTE: this is the same as using just the settings "Common" this just adds any chosen industry units
    Private Sub OPT_UnitsCommonPlusIndustry_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitsCommonPlusIndustry.CheckedChanged
        ' Unlike plain Common, this keeps the current industry list and adds those units back
        ' after the filter. It also enables the industry frame so the list can be edited.
        If OPT_UnitsCommonPlusIndustry.Checked = False Then Exit Sub
        ' Modify parameter data record
        COMPDATA.ParameterData.UnitFilter = UNITS.unitcommonlevelEnum.unitcommonlevelCommon
        ' Modify main memory
        UNITS.FilterUnits(unitcommonlevelEnum.unitcommonlevelCommon)
        ' Re-establish any chosen industry
        UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)

        FRM_UnitIndustry.Enabled = True
    End Sub


    ' Industry Unit Type Changes
    Private Sub CHK_UnitsPetroleum_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UnitsPetroleum.CheckedChanged
        ' Adding an industry only layers its units on top of what is there. Removing one cannot
        ' subtract a single set, so the handler filters from scratch and re-adds the industries
        ' that remain. For example, with {0, 2}, unchecking this box leaves {2}, resets the
        ' filter, then adds the units of 2.
        If CHK_UnitsPetroleum.Checked Then
            If Not COMPDATA.ParameterData.UnitIndustries.Contains(0) Then
                COMPDATA.ParameterData.UnitIndustries.Add(0)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        Else
            If COMPDATA.ParameterData.UnitIndustries.Contains(0) Then
                COMPDATA.ParameterData.UnitIndustries.Remove(0)
                UNITS.FilterUnits(COMPDATA.ParameterData.UnitFilter)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same add and rebuild pattern as the petroleum box, for industry id 1.
    ''' </summary>
    Private Sub CHK_UnitsCivil_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UnitsCivil.CheckedChanged
        If CHK_UnitsCivil.Checked Then
            If Not COMPDATA.ParameterData.UnitIndustries.Contains(1) Then
                COMPDATA.ParameterData.UnitIndustries.Add(1)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        Else
            If COMPDATA.ParameterData.UnitIndustries.Contains(1) Then
                COMPDATA.ParameterData.UnitIndustries.Remove(1)
                UNITS.FilterUnits(COMPDATA.ParameterData.UnitFilter)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same add and rebuild pattern, for industry id 5.
    ''' </summary>
    Private Sub CHK_UnitCompressedAir_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_UnitCompressedAir.CheckedChanged
        If CHK_UnitCompressedAir.Checked Then
            If Not COMPDATA.ParameterData.UnitIndustries.Contains(5) Then
                COMPDATA.ParameterData.UnitIndustries.Add(5)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        Else
            If COMPDATA.ParameterData.UnitIndustries.Contains(5) Then
                COMPDATA.ParameterData.UnitIndustries.Remove(5)
                UNITS.FilterUnits(COMPDATA.ParameterData.UnitFilter)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same add and rebuild pattern, for industry id 2.
    ''' </summary>
    Private Sub CHK_UnitsPipeline_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UnitsPipeline.CheckedChanged
        If CHK_UnitsPipeline.Checked Then
            If Not COMPDATA.ParameterData.UnitIndustries.Contains(2) Then
                COMPDATA.ParameterData.UnitIndustries.Add(2)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        Else
            If COMPDATA.ParameterData.UnitIndustries.Contains(2) Then
                COMPDATA.ParameterData.UnitIndustries.Remove(2)
                UNITS.FilterUnits(COMPDATA.ParameterData.UnitFilter)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same add and rebuild pattern, for industry id 3.
    ''' </summary>
    Private Sub CHK_UnitsDucting_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UnitsDucting.CheckedChanged
        If CHK_UnitsDucting.Checked Then
            If Not COMPDATA.ParameterData.UnitIndustries.Contains(3) Then
                COMPDATA.ParameterData.UnitIndustries.Add(3)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        Else
            If COMPDATA.ParameterData.UnitIndustries.Contains(3) Then
                COMPDATA.ParameterData.UnitIndustries.Remove(3)
                UNITS.FilterUnits(COMPDATA.ParameterData.UnitFilter)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same add and rebuild pattern, for industry id 4.
    ''' </summary>
    Private Sub CHK_UnitsSlurry_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UnitsSlurry.CheckedChanged
        If CHK_UnitsSlurry.Checked Then
            If Not COMPDATA.ParameterData.UnitIndustries.Contains(4) Then
                COMPDATA.ParameterData.UnitIndustries.Add(4)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        Else
            If COMPDATA.ParameterData.UnitIndustries.Contains(4) Then
                COMPDATA.ParameterData.UnitIndustries.Remove(4)
                UNITS.FilterUnits(COMPDATA.ParameterData.UnitFilter)
                UNITS.AddIndustryUnitTypes(COMPDATA.ParameterData.UnitIndustries)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unchecking each box first lets its handler remove that id and rebuild the units. The final
    ''' Clear then empties anything still left in the list.
    ''' </summary>
    Private Sub ClearAllUnitIndustries()

        CHK_UnitsPetroleum.Checked = False
        CHK_UnitsPipeline.Checked = False
        CHK_UnitsCivil.Checked = False
        CHK_UnitsDucting.Checked = False
        CHK_UnitsSlurry.Checked = False
        CHK_UnitCompressedAir.Checked = False

        COMPDATA.ParameterData.UnitIndustries.Clear()

    End Sub

    ''' <summary>
    ''' Besides the values listed below, -1 means go back (or the dialog was closed without OK) and
    ''' -2 means keep the previously configured output-control units.
    ''' </summary>
    Private Function CheckForOutputControlUnitChange(ByVal OtherSettingsChanged As Integer) As Integer
        ' RETURN Values:
        '   0 = error or not displayed at all because UnitSys in Output Control have been set
        '   1 = OK, use these settings (but will still need to reset output control to default units)
        '   * = Cancel, do not continue with these settings

        CheckForOutputControlUnitChange = 0

        ' Check to see if the user has set Output Control Units
        Dim INICharsReturned As Integer
        Const BufferLength As Integer = 128
        Dim BufferString As System.Text.StringBuilder
        Dim PipeOrder As Integer
        Dim frmGO As GeneralOptionsForm


        BufferString = New System.Text.StringBuilder(BufferLength)

        INICharsReturned = COMMON.GetPrivateProfileString("OUTPUT PREFERENCES", "Pipe Data Order", "", BufferString, BufferString.Capacity, INI_FileName)
        If BufferString.Length = 0 Or INICharsReturned = 0 Then
            ' We did not find the INI file value 
            ' or some other problem occurred, just return 
            CheckForOutputControlUnitChange = 0
            Exit Function

        End If

        ' Passes the saved, pre-change unit system and SI default. If PipeOrder holds 0 or 1 after
        ' the call, that value is returned without asking the user; any other value leads to the
        ' dialog.
        OUTPUT.ChangeOutputControl(False, True, True, SaveUnitSystem, SaveSIDefault, PipeOrder)
        If PipeOrder = 0 Or PipeOrder = 1 Then
            CheckForOutputControlUnitChange = PipeOrder
            Exit Function
        End If

        Dim result As DialogResult

        'Create general options form
        frmGO = New GeneralOptionsForm

        With frmGO


            'Set message box title
            frmGO.Text = "Confirm Unit Preference Changes"

            'Set buttons
            frmGO.ShowCancel = True
            frmGO.ShowRemember = False 'Never ask me again
            frmGO.ShowHelp = False 'Disable for now
            frmGO.HelpID = GeneralOptionsForm.HelpIDs_enum.transientstabpreferences 'Go to transient preferences tab page in help file

            'Set label text
            Dim LabelString As String

            LabelString = "You have previously configured units in Output Control " & _
                            "that are no longer avaiable. If you continue, these will be " & _
                            "reset to the default units for the unit system you selected here. " & _
                            "What do you want to do?"
            With frmGO.LBL_GeneralOptions
                .Text = LabelString

                'Set options

                If OtherSettingsChanged Then
                    ' A nonzero OtherSettingsChanged adds a third choice. Its long label gets 1.6
                    ' times the height, so a height of 20 becomes 32. The first choice is
                    ' preselected in both layouts.
                    frmGO.NumOptions = 3
                    frmGO.OPT_GeneralOptions_Option0.Text = "Continue with these unit preference changes"
                    frmGO.OPT_GeneralOptions_Option1.Text = "Go back and let me select again"
                    frmGO.OPT_GeneralOptions_Option2.Text = "Discard my unit preference changes and use my previously configured units (other Modeling Preferences not related to units will be applied)"
                    frmGO.OPT_GeneralOptions_Option2.Height = CType(frmGO.OPT_GeneralOptions_Option2.Height * 1.6, Integer)
                    frmGO.OPT_GeneralOptions_Option0.Checked = True
                Else
                    frmGO.NumOptions = 2
                    frmGO.OPT_GeneralOptions_Option0.Text = "Continue with these unit preference changes"
                    frmGO.OPT_GeneralOptions_Option1.Text = "Go back and let me select again"
                    frmGO.OPT_GeneralOptions_Option0.Checked = True
                End If

            End With

            'Arrange form and labels
            frmGO.ArrangeForm(False)

            'Rest mouse pointer
            Cursor.Current = Cursors.Default

        End With

        ' The dialog is modal, so OptChosen is read only after the user closes it.
        result = frmGO.ShowDialog()

        ' With OK, choices 0, 1 and 2 map to 1, -1 and -2. Any other choice leaves the return
        ' value at 0.
        If result = DialogResult.OK Then
            Select Case frmGO.OptChosen
                Case 0  'Continue with these setting and alter input
                    CheckForOutputControlUnitChange = 1
                Case 1  ' Go back to this form and select a different unit system
                    CheckForOutputControlUnitChange = -1
                Case 2  'Continue with these settings and do not alter Output Control 
                    CheckForOutputControlUnitChange = -2
                Case Else
                    ' Should never get here
            End Select
        Else
            ' Cancel -- We do not want to do anything
            CheckForOutputControlUnitChange = -1
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is released here once
        ' OptChosen has been read.
        frmGO.Dispose()


    End Function

    ''' <summary>
    ''' For each family, looks up the saved preferred unit in the rebuilt family. The unit is
    ''' restored only if its index is above 0, its status is normal, and its system fits the current
    ''' one. For example, under Both with SIDefault False, an English unit is restored and a Metric
    ''' unit is skipped, leaving whatever ResetUnitSystem set.
    ''' </summary>
    Private Sub ResetPreferredUnits()

        Dim Result As Integer
        Dim UnitType As String
        For PIndex = 0 To UNITS.NumUnitsFamilies - 1
            'Original unit pref
            UnitType = mvarSavePreferredUnits(PIndex)
            'call to ResetUnitSystem creates all units of both US/SI types
            ' Re-find its index with the current units system 
            ' (after having set the system via ResetUnitSystem)
            Result = UNITS.UnitFamily(PIndex).GetCustomIndex(UnitType)
            If Result > 0 Then
                If UNITS.UnitFamily(PIndex).UnitType(Result).Status = UNITS.NORMAL_UNIT_STATUS Then
                    If UNITS.UnitFamily(PIndex).UnitType(Result).System = COMPDATA.ParameterData.UnitSystem Then
                        COMPDATA.ParameterData.PreferredUnits(PIndex) = UnitType
                    ElseIf UNITS.UnitFamily(PIndex).UnitType(Result).System = UNITS.unitsystemEnum.unitsystemEnglish _
                        And COMPDATA.ParameterData.UnitSystem = UNITS.unitsystemEnum.unitsystemBoth _
                        And COMPDATA.ParameterData.SIDefault = False Then
                        COMPDATA.ParameterData.PreferredUnits(PIndex) = UnitType
                    ElseIf UNITS.UnitFamily(PIndex).UnitType(Result).System = UNITS.unitsystemEnum.unitsystemMetric _
                        And COMPDATA.ParameterData.UnitSystem = UNITS.unitsystemEnum.unitsystemBoth _
                        And COMPDATA.ParameterData.SIDefault Then
                        COMPDATA.ParameterData.PreferredUnits(PIndex) = UnitType
                    End If
                End If
            End If
        Next PIndex
    End Sub

#Region "PopUp Help Routines"

    ''' <summary>
    ''' The arrow image is refreshed both when the form is first shown and when the pointer enters
    ''' CHK_ANS.
    ''' </summary>
    Private Sub StartupControl_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ShowToolTip()
    End Sub

    Private Sub CHK_ANS_MouseEnter(sender As Object, e As EventArgs) Handles CHK_ANS.MouseEnter
        ShowToolTip()
    End Sub

    ''' <summary>
    ''' Recolors the arrow resource green and installs the result. The previous image is disposed
    ''' only after the new one is assigned, so the PictureBox never holds a disposed bitmap.
    ''' </summary>
    Sub ShowToolTip()
        Dim oldImage As Image = picAlert.Image
        picAlert.Image = AFTJunctionImages.ReplaceColor(My.Resources.guideleftarrowyellow, Color.Green)
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

    ''' <summary>
    ''' Hiding the panel also hides the alert. Showing the panel again does not bring the alert
    ''' back.
    ''' </summary>
    Private Sub PNL_FastTrack_VisibleChanged(sender As Object, e As EventArgs) Handles PNL_FastTrack.VisibleChanged
        If PNL_FastTrack.Visible = False Then
            pnlAlert.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the web page with the system's default handler for the address.
    ''' </summary>
    Private Sub lnkAlert_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAlert.LinkClicked
        Process.Start("https://www.pipeflow.example/products/fathom/modules/fathom-automated-network-sizing")
    End Sub

    ''' <summary>
    ''' Clicking any part of the alert dismisses it. The link raises both Click and LinkClicked, so
    ''' clicking it opens the page and also hides the panel.
    ''' </summary>
    Private Sub CTLClick(sender As Object, e As EventArgs) Handles lblAlertTitle.Click, lblAlertText.Click, pnlAlert.Click, lnkAlert.Click
        pnlAlert.Visible = False
    End Sub
#End Region


End Class
