' Drives the startup form's modeling-preferences panel. It builds a bold-labelled summary of the
' unit, language, interface, default-material and NFPA settings, and animates the fast-track panel
' between a wide layout and a narrow left layout that leaves room for the preferences panel.
' Modify loads the panel and narrows the layout. Remember applies the edited choices to the shared
' preference objects, writes them to INI storage, rebuilds the summary and widens the layout
' again. Discard restores the saved unit and parameter data without writing anything. A shared
' collapsing flag keeps the nav bar to one expanded group, and a sample-units tree can be shown
' over the unit options while they are disabled.
Imports System.Runtime.InteropServices
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraNavBar.ViewInfo

Partial Friend Class StartupControl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one markup string from ParameterData, LanguageObj, WorkspacePref and GeneralPref,
    ''' using &lt;b&gt; for labels and &lt;br&gt; between lines, and puts it into the summary label.
    ''' It is rebuilt after Remember, so the summary follows whatever was just saved.
    ''' </summary>
    Private Sub LoadModelPrefSummary()
        Dim Paragraph As String
        Dim UnitPrefString As String

        Paragraph = "<b>" & LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupGENERAL, "Units") & ":</b>"

        ' The Common filter gives the "Common ..." wording and any other filter gives the "All
        ' ..." wording. The unit system then picks US, Metric or both.
        If ParameterData.UnitFilter = UNITS.unitcommonlevelEnum.unitcommonlevelCommon Then
            Select Case ParameterData.UnitSystem
                Case UNITS.unitsystemenum.unitsystemBOTH
                    ' When both systems are shown, SIDefault decides which system's units are the
                    ' defaults, for example "(Metric defaults)".
                    If ParameterData.SIDefault Then
                        UnitPrefString = "Common US and Metric units (Metric defaults)"
                    Else
                        UnitPrefString = "Common US and Metric units (US defaults)"
                    End If
                Case UNITS.unitsystemenum.unitsystemEnglish
                    UnitPrefString = "Common US units"
                Case UNITS.unitsystemenum.unitsystemMETRIC
                    UnitPrefString = "Common Metric units"
            End Select
        Else
            Select Case ParameterData.UnitSystem
                Case UNITS.unitsystemenum.unitsystemBOTH
                    If ParameterData.SIDefault Then
                        UnitPrefString = "All US and Metric units (Metric defaults)"
                    Else
                        UnitPrefString = "All US and Metric units (US defaults)"
                    End If
                Case UNITS.unitsystemenum.unitsystemEnglish
                    UnitPrefString = "All US units"
                Case UNITS.unitsystemenum.unitsystemMETRIC
                    UnitPrefString = "All Metric units"
            End Select
        End If

        ' The English phrase chosen above is used as the lookup key, so the summary appears in the
        ' current output language.
        Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, UnitPrefString)

        ' The industry suffix is added only under the Common filter, and a count of 0 adds
        ' nothing. With 3 industries, the "xxxx" phrase is looked up with "3" passed as an extra
        ' argument.
        If ParameterData.UnitFilter = UNITS.unitcommonlevelEnum.unitcommonlevelCommon And _
            ParameterData.UnitIndustries.Count = 1 Then
            Paragraph = Paragraph & ", " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "plus 1 selected industry")
        ElseIf ParameterData.UnitFilter = UNITS.unitcommonlevelEnum.unitcommonlevelCommon And _
            ParameterData.UnitIndustries.Count > 1 Then
            Paragraph = Paragraph & ", " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "plus xxxx selected industries", CStr(ParameterData.UnitIndustries.Count))
        End If

        Paragraph = Paragraph & "<br>"

        Paragraph = Paragraph & "<b>" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Language") & ":</b>"

        ' Any output language not listed here is shown as "Other".
        Select Case LanguageObj.OutputLanguage
            Case GlobalMod.languageNames.English
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "English")
            Case GlobalMod.languageNames.French
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "French")
            Case GlobalMod.languageNames.Spanish
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Spanish (Latin American)")
            Case GlobalMod.languageNames.German
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "German")
            Case GlobalMod.languageNames.Italian
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Italian")
            Case GlobalMod.languageNames.Portugese
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Portuguese")
            Case GlobalMod.languageNames.Chinese
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Chinese")
            Case GlobalMod.languageNames.SpanishIberian
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Spanish (Iberian)")
            Case Else
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Other")
        End Select

        Paragraph = Paragraph & "<br>"

        Paragraph = Paragraph & "<b>" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Interface") & ":</b>"

        ' Only the three draw modes listed add a workspace phrase. Any other value leaves only the
        ' label before the grid phrase.
        Select Case WorkspacePref.PipeDrawMode
            Case PipeDrawModeEnum.Line
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "2-D workspace")
            Case PipeDrawModeEnum.Isometric
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Isometric workspace")
            Case PipeDrawModeEnum.Orthogonal
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Orthogonal workspace")
        End Select

        If WorkspacePref.ShowGrid = True Then
            Paragraph = Paragraph & ", " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "grid shown")
        Else
            Paragraph = Paragraph & ", " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "grid not shown")
        End If

        Paragraph = Paragraph & "<br>"

        Paragraph = Paragraph & "<b>" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Default Pipe Material") & ":</b>"
        ' "(User Specified)" is the value Remember stores when no material is selected. It is
        ' shown to the user as the translated "None".
        If ParameterData.DefaultMaterial = "(User Specified)" Then
            Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "None")
        Else
            Paragraph = Paragraph & " " & ParameterData.DefaultMaterial
        End If

        ' The NFPA line appears only when the mode is not Unavailable. Disable shows "NFPA
        ' disabled" and every other mode shows "NFPA active".
        If GeneralPref.NFPAAccessMode <> NFPAmodeEnum.NFPAmodeUnavailable Then
            Paragraph = Paragraph & "<br>"
            Paragraph = Paragraph & "<b>" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "NFPA Settings") & ":</b>"
            If GeneralPref.NFPAAccessMode = NFPAmodeEnum.NFPAmodeDisable Then
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "NFPA disabled")
            Else
                Paragraph = Paragraph & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "NFPA active")
            End If
        End If

        Me.LBL_ModelPrefSummary.Text = Paragraph

    End Sub
    ''' <summary>
    ''' Hides the alert, fills the panel controls from the current settings and then narrows the
    ''' layout.
    ''' </summary>
    Private Sub BTN_Modify_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles BTN_Modify.Click
        Me.pnlAlert.Visible = False


        LoadModelPrefPanel()
        ' If no industries are selected but the common-plus-industry option is checked, plain
        ' Common is chosen instead. This keeps the panel from offering an industry filter with
        ' nothing in it.
        If ParameterData.UnitIndustries.Count = 0 And OPT_UnitsCommonPlusIndustry.Checked Then
            OPT_UnitsCommon.Checked = True
        End If
        Call ArrangeFormForConfigPanel(True)

    End Sub
    ''' <summary>
    ''' True hides the open-model panel and Modify button, slides the fast-track panel left one
    ''' pixel per step and then narrows it four pixels per step. False reverses this. A For loop
    ''' whose start is already past its end runs no steps, so a panel already in place does not
    ''' move.
    ''' </summary>
    Private Sub ArrangeFormForConfigPanel(ByVal ShowConfig As Boolean)

        Dim StartLeft, EndLeft, StartWidth, EndWidth, Direction, PanelLeft, PanelWidth As Integer
        Dim MinimumSeen As Boolean
        Dim aGroup As DevExpress.XtraNavBar.NavBarGroup


        If ShowConfig = True Then
            PNL_OpenModelContainer.Visible = False
            BTN_Modify.Visible = False

            StartLeft = PNL_FastTrackContainer.Left
            StartWidth = PNL_FastTrackContainer.Width

            ' The narrowing stops at the last step that does not pass 318. From a width of 400 it
            ' ends at 320 after 21 steps, and widening from 320 by +4 lands exactly on 400.
            EndLeft = 18
            EndWidth = 318
            Direction = -1


            ' The sample-units tree's layout is suspended for the whole animation and resumed
            ' afterwards.
            Me.TVW_SampleUnits.SuspendLayout()
            For PanelLeft = StartLeft To EndLeft Step Direction
                PNL_FastTrackContainer.SetBounds(PanelLeft, PNL_FastTrackContainer.Top, StartWidth, PNL_FastTrackContainer.Height)
                ' The build button is re-centred on every step. The division gives a Double that
                ' is rounded on assignment; for example, width 320 and button width 100 give 160 -
                ' 50 = 110.
                BTN_BuildModel.Left = PNL_FastTrackContainer.Width / 2 - (BTN_BuildModel.Width / 2)
            Next PanelLeft
            For PanelWidth = StartWidth To EndWidth Step Direction * 4
                PNL_FastTrackContainer.SetBounds(PNL_FastTrackContainer.Left, PNL_FastTrackContainer.Top, PanelWidth, PNL_FastTrackContainer.Height)
                BTN_BuildModel.Left = PNL_FastTrackContainer.Width / 2 - (BTN_BuildModel.Width / 2)
                Me.Invalidate()
            Next PanelWidth
            Me.TVW_SampleUnits.ResumeLayout()

            ' If the Units group is collapsed and no other group is open, Units is expanded so the
            ' panel never opens with every group closed.
            If NavBarUnits.Expanded = False Then
                MinimumSeen = False
                For Each aGroup In Me.NavBarControl1.Groups
                    If aGroup.Expanded = True Then
                        MinimumSeen = True
                        Exit For
                    End If
                Next
                If MinimumSeen = False Then
                    NavBarUnits.Expanded = True
                End If
            End If

            Me.PNL_ModelingPrefContainer.Visible = True
            ' The preferences panel is placed 6 pixels right of the narrowed panel's right edge.
            ' For example, 18 + 320 + 6 gives a left of 344.
            Me.PNL_ModelingPrefContainer.Left = PNL_FastTrackContainer.Left + PNL_FastTrackContainer.Width + 6
            Me.PNL_ModelingPrefContainer.Top = 17

            ' The configuration frame is hidden and Initial Values moves up into its place. The
            ' NFPA frame is then sized to end 10 pixels below Initial Values, and its nav group is
            ' made 13 pixels taller than that frame.
            FRM_Configuration.Visible = False
            FRM_InitialValues.Top = FRM_Configuration.Top
            FRM_EnableNFPA.Height = FRM_InitialValues.Top + FRM_InitialValues.Height + 10
            Me.NavBarGroupNFPA.Height = FRM_EnableNFPA.Height + 13
        Else
            ' The preferences panel is hidden before the fast-track panel slides back to left 309
            ' and widens to 400, so the two never overlap.
            Me.PNL_ModelingPrefContainer.Visible = False
            'Start the larger animation from the top

            StartLeft = PNL_FastTrackContainer.Left
            StartWidth = PNL_FastTrackContainer.Width

            EndLeft = 309
            EndWidth = 400
            Direction = 1

            For PanelLeft = StartLeft To EndLeft Step Direction
                PNL_FastTrackContainer.SetBounds(PanelLeft, PNL_FastTrackContainer.Top, StartWidth, PNL_FastTrackContainer.Height)
                BTN_BuildModel.Left = PNL_FastTrackContainer.Width / 2 - (BTN_BuildModel.Width / 2)
            Next PanelLeft

            For PanelWidth = StartWidth To EndWidth Step Direction * 4
                PNL_FastTrackContainer.SetBounds(PNL_FastTrackContainer.Left, PNL_FastTrackContainer.Top, PanelWidth, PNL_FastTrackContainer.Height)
                BTN_BuildModel.Left = PNL_FastTrackContainer.Width / 2 - (BTN_BuildModel.Width / 2)

                Me.Invalidate()
            Next PanelWidth

            ' These fixed widths are set only after the widening has finished and fit the
            ' 400-pixel panel.
            LBL_ModulesHeader.Width = 368
            LBL_WorkingFluidHeader.Width = 368
            LBL_ModelingPrefHeader.Width = 368

            LBL_ModelPrefSummary.Width = 348
            CMB_RecentFluids.Width = 326
            BTN_Modify.Visible = True
            PNL_OpenModelContainer.Visible = True

        End If

    End Sub
    ''' <summary>
    ''' Applies the panel's choices in a fixed order: the unit-system check first, then language,
    ''' draw mode, grid, workspace view, material and NFPA. It then writes all five INI sections,
    ''' rebuilds the summary and widens the layout.
    ''' </summary>
    Private Sub BTN_Remember_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles BTN_RememberPreferences.Click

        Dim WSNew As WorkspaceInfo
        Dim SomethingChanged As Boolean
        Dim LanggroupSelected As languageNames
        Dim AmbientPressure As Single
        Dim NewValue As Single

        Dim Result As Integer


        ' The output-control check runs only when the unit system or SI default differs from the
        ' saved values. ShowQuestion becomes -1 if any other preference is also changing, and it
        ' is passed to the check.
        If ParameterData.UnitSystem <> SaveUnitSystem Or ParameterData.SIDefault <> SaveSIDefault Then
            Dim ShowQuestion As Integer = 0
            If LanguageObj.OutputLanguage <> LST_Lanquage.AFTListSelectedValue Then
                ShowQuestion = -1
            End If

            ' Only line-to-isometric and isometric-to-2D switches are detected here. No other
            ' draw-style pair sets ShowQuestion.
            If GlobalMod.FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line And _
                Me.OPT_DrawModeIsometric.Checked Then
                ShowQuestion = -1
            ElseIf GlobalMod.FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric And _
                Me.OPT_DrawMode2D.Checked Then
                ShowQuestion = -1
            End If

            If Me.CHK_ShowGrid.Checked <> WorkspacePref.ShowGrid Then
                ShowQuestion = -1
            End If

            ' A selected value of -1 means no material. It is compared against the "(User
            ' Specified)" value, while any real selection is compared by its name text.
            If Me.LST_DefaultMaterial.AFTListSelectedValue = -1 Then
                If ParameterData.DefaultMaterial <> "(User Specified)" Then ShowQuestion = -1
            ElseIf ParameterData.DefaultMaterial <> Me.LST_DefaultMaterial.AFTListSelectedNameText Then
                ShowQuestion = -1
            End If

            If Me.FRM_EnableNFPA.AFTCheckBox.Checked = True And GeneralPref.NFPAAccessMode = NFPAmodeEnum.NFPAmodeUnavailable Then
                ShowQuestion = -1
            ElseIf Me.FRM_EnableNFPA.AFTCheckBox.Checked = False And GeneralPref.NFPAAccessMode <> NFPAmodeEnum.NFPAmodeUnavailable Then
                ShowQuestion = -1
            End If

            ' -2 restores the saved unit and parameter data and then carries on saving the other
            ' settings. -1 leaves the whole handler, so nothing below is applied or written. 0 and
            ' 1 differ only in ChangeOutputControl's second argument, and both then write the
            ' output preferences and refill the pressure and temperature unit lists. Any other
            ' value does nothing here.
            Select Case CheckForOutputControlUnitChange(ShowQuestion)
                Case -2
                    RestoreUnitConfig()
                    RestoreSomeParamData()
                Case -1
                    Exit Sub
                Case 0
                    ChangeOutputControl(False, False, False, 0, False, Result)
                    Write_INI_OutputPref()

                    FillPressureUnits()
                    FillTemperatureUnits()
                Case 1
                    ChangeOutputControl(False, True, False, 0, False, Result)
                    Write_INI_OutputPref()

                    FillPressureUnits()
                    FillTemperatureUnits()
            End Select
        End If

        ' A language change sets the new language, updates the language data under a wait cursor,
        ' relabels this form and shows the update message. If the language is unchanged, all of
        ' this is skipped.
        LanggroupSelected = LST_Lanquage.AFTListSelectedValue
        If LanguageObj.OutputLanguage <> LanggroupSelected Then
            SomethingChanged = True
            LanguageObj.OutputLanguage = LanggroupSelected
            Me.Cursor = Cursors.WaitCursor
            LanguageObj.UpdateLanguage(True, False)
            Me.UpdateFormForLanguage()
            Me.Cursor = Cursors.Default
            LanguageObj.GiveUpdateMessage()
        End If

        ' Any state other than the isometric option being checked is applied as Line mode.
        If OPT_DrawModeIsometric.Checked Then
            GlobalMod.FORMMDI.ChangePipeDrawMode(PipeDrawModeEnum.Isometric)
        Else
            GlobalMod.FORMMDI.ChangePipeDrawMode(PipeDrawModeEnum.Line)
        End If

        ' The grid setting is kept both in WorkspacePref and through WORKMOD.SetShowGrid.
        If Me.CHK_ShowGrid.Checked Then
            WorkspacePref.ShowGrid = True
            WORKMOD.SetShowGrid(True)
        Else
            WorkspacePref.ShowGrid = False
            WORKMOD.SetShowGrid(False)
        End If

        ' Runs after the draw-mode and grid changes, so the view update sees the new WorkspacePref
        ' values.
        WORKMOD.UpdateViewSettings(WorkspacePref, GlobalMod.FORMWorkspace.DiagramWS, WSNew, False)

        If Me.LST_DefaultMaterial.AFTListSelectedValue = -1 Then
            ParameterData.DefaultMaterial = "(User Specified)"
        Else
            ParameterData.DefaultMaterial = Me.LST_DefaultMaterial.AFTListSelectedNameText
        End If

        ' A checked box always sets Exhaustive mode, whatever the previous mode was, so a Disable
        ' setting becomes Exhaustive.
        If FRM_EnableNFPA.AFTCheckBox.Checked = True Then
            GeneralPref.NFPAAccessMode = NFPAmodeEnum.NFPAmodeExhaustive

            ' The HW value is stored only when the text is non-blank, numeric and positive.
            ' Otherwise the previous value stays, with no message.
            If TXT_HWValue.Text.Trim().Length > 0 AndAlso IsNumeric(TXT_HWValue.Text.Trim) Then
                NewValue = Common.CSingle(TXT_HWValue.Text.Trim)
                If NewValue > 0 Then
                    GeneralPref.NFPAHWValue = NewValue
                End If
            End If

            If TXT_AmbientPressure.Text.Trim.Length > 0 AndAlso IsNumeric(TXT_AmbientPressure.Text.Trim) Then
                AmbientPressure = Common.CSingle(TXT_AmbientPressure.Text.Trim)
                ' The conversion to psia is used only for the positive check. The value and units
                ' actually stored are the ones typed in, for example 14.7 with "psia".
                NewValue = ConvertPressure(AmbientPressure, CMB_AmbientPressureUnits.Text, "psia")
                If NewValue > 0 Then
                    GeneralPref.NFPAAmbientPressure = AmbientPressure
                    GeneralPref.NFPAAmbientPressureUnits = CMB_AmbientPressureUnits.Text
                End If
            End If

        Else
            GeneralPref.NFPAAccessMode = NFPAmodeEnum.NFPAmodeUnavailable
        End If

        ' All five INI sections are written only after the in-memory changes above are complete.
        Write_INI_GeneralPref()
        Write_INI_WorkspacePref()
        Write_INI_ParamPref()
        Write_INI_UnitPref()
        Write_INI_Language()

        ' The summary is rebuilt before the layout widens, so the wide view shows the new text.
        LoadModelPrefSummary()
        Me.ArrangeFormForConfigPanel(False)

    End Sub
    ''' <summary>
    ''' Restores the saved unit and parameter data and widens the layout. Nothing is written to INI.
    ''' </summary>
    Private Sub BTN_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles BTN_Discard.Click

        RestoreUnitConfig()
        RestoreSomeParamData()
        ArrangeFormForConfigPanel(False)


    End Sub
    Private Sub NavBarControl1_CustomDrawBackground(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.ViewInfo.CustomDrawObjectEventArgs) Handles NavBarControl1.CustomDrawBackground
    End Sub
    Private Sub NavBarControl1_CustomDrawGroupClientBackground(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.ViewInfo.CustomDrawObjectEventArgs) _
        Handles NavBarControl1.CustomDrawGroupClientBackground

    End Sub
    ''' <summary>
    ''' Keeps the nav bar group background the same colour as the preferences panel. UseBackColor
    ''' must be True for the appearance colour to take effect, and the nav bar is invalidated so it
    ''' repaints.
    ''' </summary>
    Private Sub PNL_AppConfig_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles PNL_ModelingPref.BackColorChanged

        NavBarControl1.Appearance.GroupBackground.BackColor = PNL_ModelingPref.BackColor
        NavBarControl1.Appearance.GroupBackground.Options.UseBackColor = True


        NavBarControl1.Invalidate()

    End Sub
    ''' <summary>
    ''' Makes the nav bar behave like an accordion: expanding one group collapses all the others.
    ''' The shared collapsing flag blocks re-entry while the other groups' Expanded values are being
    ''' changed here.
    ''' </summary>
    Private Sub NavBarControl1_GroupExpanded(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarGroupEventArgs) _
        Handles NavBarControl1.GroupExpanded

        If collapsing = True Then Exit Sub

        collapsing = True
        For Each ThisGroup As DevExpress.XtraNavBar.NavBarGroup In Me.NavBarControl1.Groups
            If e.Group Is ThisGroup Then
                Continue For
            End If
            ThisGroup.Expanded = False
        Next
        collapsing = False

    End Sub
    ''' <summary>
    ''' Checked shows the sample-units panel and unchecked hides it. The button text and the enabled
    ''' state of the unit filter and output-control options change with it.
    ''' </summary>
    Private Sub BTN_ShowSampleUnit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles BTN_ShowSampleUnit.CheckedChanged

        If Me.BTN_ShowSampleUnit.Checked = True Then
            Me.PNL_SampleUnits.Visible = True
            BTN_ShowSampleUnit.Text = "vv " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Hide Sample Units") & " vv"

            PNL_SampleUnits.BringToFront()

            ' The tree is hidden while it is cleared and refilled with the six sample unit types,
            ' and it is rebuilt every time the panel opens.
            TVW_SampleUnits.Visible = False
            TVW_SampleUnits.Nodes.Clear()
            Call LoadUnitTypeIntoTreeview(Me.TVW_SampleUnits, Nothing, UNITS.unittypeidENUM.unittypeidCOMBUSTION)
            Call LoadUnitTypeIntoTreeview(Me.TVW_SampleUnits, Nothing, UNITS.unittypeidENUM.unittypeidTANKDESIGN)
            Call LoadUnitTypeIntoTreeview(Me.TVW_SampleUnits, Nothing, UNITS.unittypeidENUM.unittypeidPLANTDESIGN)
            Call LoadUnitTypeIntoTreeview(Me.TVW_SampleUnits, Nothing, UNITS.unittypeidENUM.unittypeidHYSTORAGE)
            Call LoadUnitTypeIntoTreeview(Me.TVW_SampleUnits, Nothing, UNITS.unittypeidENUM.unittypeidBATCH)
            Call LoadUnitTypeIntoTreeview(Me.TVW_SampleUnits, Nothing, UNITS.unittypeidENUM.unittypeidTANKFM)

            ' Expanding and then collapsing all nodes leaves the tree fully collapsed before it is
            ' shown.
            TVW_SampleUnits.ExpandAll()
            TVW_SampleUnits.CollapseAll()

            PNL_SampleUnits.Top = FRM_UnitSystem.Top
            ' The panel runs from the unit-system frame's top to 7 pixels above the toggle button.
            ' For example, tops of 40 and 300 give a height of 253.
            PNL_SampleUnits.Height = BTN_ShowSampleUnit.Top - PNL_SampleUnits.Top - 7
            TVW_SampleUnits.Visible = True

            Me.FRM_UnitFilter.Enabled = False
            Me.FRM_UnitFilter.Enabled = False
            CHK_UpdateOutputControl.Enabled = False
            TVW_SampleUnits.Focus()

        Else
            PNL_SampleUnits.Visible = False
            Me.FRM_UnitFilter.Enabled = True
            Me.FRM_UnitFilter.Enabled = True
            CHK_UpdateOutputControl.Enabled = True
            BTN_ShowSampleUnit.Text = "^^ " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Show Sample Units") & " ^^"

        End If
    End Sub
    ''' <summary>
    ''' Unchecking the toggle raises CheckedChanged, which runs the hide branch above.
    ''' </summary>
    Private Sub BTN_CloseUnitTreeView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles BTN_CloseUnitTreeView.Click

        BTN_ShowSampleUnit.Checked = False
    End Sub
    ''' <summary>
    ''' Owner-draws each node on a white background. Level-0 nodes are drawn in bold at the node's
    ''' own left, and deeper nodes are drawn at Indent * Level + 22; for example, Indent 19 at level
    ''' 2 gives 60.
    ''' </summary>
    Private Sub TVW_Units_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) _
        Handles TVW_SampleUnits.DrawNode

        ' A new bold font is created on each draw call and disposed at the end of the handler.
        Dim HeaderFont As New System.Drawing.Font(TVW_SampleUnits.Font.FontFamily.Name, TVW_SampleUnits.Font.Size, FontStyle.Bold)
        e.Graphics.FillRectangle(Brushes.White, e.Bounds)

        If e.Node.Level = 0 Then
            e.Graphics.DrawString(e.Node.Text, HeaderFont, Brushes.Black, _
            e.Node.Bounds.Left, e.Node.Bounds.Top + 1)
        Else
            Dim NodeOffset As Integer
            NodeOffset = TVW_SampleUnits.Indent * e.Node.Level + 22
            e.Graphics.DrawString(e.Node.Text, TVW_SampleUnits.Font, Brushes.Black, _
            NodeOffset, e.Node.Bounds.Top + 1)
        End If
        HeaderFont.Dispose()

    End Sub
End Class
