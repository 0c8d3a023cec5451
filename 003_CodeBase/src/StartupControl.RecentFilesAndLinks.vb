' Fills the startup form's recent-fluid combo and recent-model links from the global lists, and
' handles the form's links, buttons and module checkboxes. Opening a model works through shared
' state: a recent-file link, the browse button or the examples button sets FileToOpen and
' FormExitType, then sets DialogResult to OK and closes the form. Recent-file labels keep an index
' into GlobalMod.LastFile in their Tag, so the loader and the click handlers depend on that same
' mapping. The module checkboxes probe for protection only while a module's token state is
' unresolved. The help and web links hand the request on to FORMMDI, Dialog or the launch helpers.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class StartupControl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one combo entry per recent fluid, putting a label for the fluid package in front of
    ''' the fluid name; package types not listed in the Select get no prefix at all.
    ''' </summary>
    Private Sub LoadRecentFluids()
        Dim i As Integer
        Dim ComboEntry As String

        With Me.CMB_RecentFluids
            .BindStart() 'this is better than BeginUpdate and EndUpdate
            ' The loop starts at 1, so slot 0 of RecentFluidList is never shown. When UBound is 0
            ' the loop runs zero times and the combo stays empty.
            For i = 1 To UBound(GlobalMod.RecentFluidList)
                Select Case GlobalMod.RecentFluidList(i).FluidDBType

                    Case FluidPackageEnum.fldpkgAFT
                        ComboEntry = "Vendor: "
                    Case FluidPackageEnum.fldpkgTorneviaWater, FluidPackageEnum.fldpkgTorneviaIAP97
                        ComboEntry = "Tornevia: "
                    Case FluidPackageEnum.fldpkgREFPROP_EOS, FluidPackageEnum.fldpkgREFPROP_TABLE
                        ComboEntry = "NIST REFPROP: "
                    Case FluidPackageEnum.fldpkgSteamCalc
                        ComboEntry = "SteamCalc: "
                    Case FluidPackageEnum.fldpkgBayerIX 'Bayer
                        ComboEntry = "Bayer: "
                    Case Else
                        ComboEntry = ""
                End Select

                ' The loop index i goes in as the second argument, so each entry stays tied to its
                ' slot in RecentFluidList even if the display text is the same for two fluids.
                .AFTListAdd(AddFluidComma(ComboEntry & GlobalMod.RecentFluidList(i).Name, True), i)
            Next i
            .BindEnd() 'this is better than BeginUpdate and EndUpdate
        End With
        ' This runs after BindEnd, so an empty list still finishes binding before both the option
        ' and the combo are disabled, which keeps the user from choosing the recent-fluid path
        ' with nothing to pick.
        If UBound(GlobalMod.RecentFluidList) = 0 Then
            OPT_RecentFluid.Enabled = False
            CMB_RecentFluids.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills up to five link labels with models from LastFile, skipping any path that FileExists
    ''' rejects. FileCount counts only files that exist, so it decides which label is filled, and
    ''' label numbers do not match list positions.
    ''' </summary>
    Private Sub LoadLastFileList()
        'Loads recently loaded models
        Dim FileCount As Integer
        Dim i As Integer
        FileCount = 0
        ' The loop keeps going past the fifth existing file, but the Select has no case above 5,
        ' so any further files are ignored.
        For i = 1 To UBound(GlobalMod.LastFile)
            If FileExists(GlobalMod.LastFile(i)) Then
                FileCount = FileCount + 1

                Select Case FileCount
                    Case 1
                        ' TrimFileName shortens the displayed path to 60; the full path is read
                        ' again from LastFile on click.
                        LLBL_File1.Text = CommonFiles.TrimFileName(GlobalMod.LastFile(i), 60)
                        ' Tag stores the LastFile index, not the label number. Example: if
                        ' LastFile(1) is missing and LastFile(2) exists, LLBL_File1 shows entry 2
                        ' with Tag 2, and its click handler then opens LastFile(2).
                        LLBL_File1.Tag = i
                        LLBL_File1.Visible = True
                    Case 2
                        LLBL_File2.Text = CommonFiles.TrimFileName(GlobalMod.LastFile(i), 60)
                        LLBL_File2.Tag = i
                        LLBL_File2.Visible = True
                    Case 3
                        LLBL_File3.Text = CommonFiles.TrimFileName(GlobalMod.LastFile(i), 60)
                        LLBL_File3.Tag = i
                        LLBL_File3.Visible = True
                    Case 4
                        LLBL_File4.Text = CommonFiles.TrimFileName(GlobalMod.LastFile(i), 60)
                        LLBL_File4.Tag = i
                        LLBL_File4.Visible = True
                    Case 5
                        LLBL_File5.Text = CommonFiles.TrimFileName(GlobalMod.LastFile(i), 60)
                        LLBL_File5.Tag = i
                        LLBL_File5.Visible = True
                End Select


            End If
        Next i

        ' Visibility of LLBL_File1 stands for "at least one file was found", so this works only if
        ' nothing earlier in the load made that label visible. The placeholder text sets no Tag,
        ' so a click on it falls into the click handler's message branch.
        If Not LLBL_File1.Visible Then
            LLBL_File1.Text = "No Files Available"
            LLBL_File1.Visible = True
        End If

    End Sub


    ''' <summary>
    ''' Opens the model behind the first link. When the Tag does not yield a positive number through
    ''' CInteger, a message is shown and the form stays open. FormExitType has already been set at
    ''' that point, even though nothing is opened.
    ''' </summary>
    Private Sub LLBL_File1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_File1.LinkClicked
        'If File location is blank we need to warn them it doesn't exist any more
        FormExitType = FormExitOptions.startupOpenModel

        If CInteger(CStr(LLBL_File1.Tag), False) > 0 Then
            ' The Tag is converted back to an integer to index LastFile, so the path is read at
            ' click time rather than copied from the label text.
            FileToOpen = GlobalMod.LastFile(CInt(LLBL_File1.Tag))
        Else
            Call COMMON.ShowMessage("That file no longer exists.", CInt(MessageBoxButtons.OK), CInt(MessageBoxIcon.Error), Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If
        ' Setting DialogResult before Close lets whatever showed this form see OK, then read
        ' FileToOpen and FormExitType.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Works the same way as the first link, using the Tag on LLBL_File2.
    ''' </summary>
    Private Sub LLBL_File2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_File2.LinkClicked
        'If File location is blank we need to warn them it doesn't exist any more
        FormExitType = FormExitOptions.startupOpenModel

        If CInteger(CStr(LLBL_File2.Tag), False) > 0 Then
            FileToOpen = GlobalMod.LastFile(CInt(LLBL_File2.Tag))
        Else
            Call COMMON.ShowMessage("That file no longer exists.", CInt(MessageBoxButtons.OK), CInt(MessageBoxIcon.Error), Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Works the same way as the first link, using the Tag on LLBL_File3.
    ''' </summary>
    Private Sub LLBL_File3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_File3.LinkClicked
        'If File location is blank we need to warn them it doesn't exist any more

        FormExitType = FormExitOptions.startupOpenModel

        If CInteger(CStr(LLBL_File3.Tag), False) > 0 Then
            FileToOpen = GlobalMod.LastFile(CInt(LLBL_File3.Tag))
        Else
            Call COMMON.ShowMessage("That file no longer exists.", CInt(MessageBoxButtons.OK), CInt(MessageBoxIcon.Error), Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Works the same way as the first link, using the Tag on LLBL_File4.
    ''' </summary>
    Private Sub LLBL_File4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_File4.LinkClicked
        'If File location is blank we need to warn them it doesn't exist any more
        FormExitType = FormExitOptions.startupOpenModel

        If CInteger(CStr(LLBL_File4.Tag), False) > 0 Then
            FileToOpen = GlobalMod.LastFile(CInt(LLBL_File4.Tag))
        Else
            Call COMMON.ShowMessage("That file no longer exists.", CInt(MessageBoxButtons.OK), CInt(MessageBoxIcon.Error), Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Unlike the other four link handlers, this one sets FormExitType only after a valid index has
    ''' been found, so the message branch leaves FormExitType unchanged.
    ''' </summary>
    Private Sub LLBL_File5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_File5.LinkClicked
        'If File location is blank we need to warn them it doesn't exist any more

        If CInteger(CStr(LLBL_File5.Tag), False) > 0 Then
            FileToOpen = GlobalMod.LastFile(CInt(LLBL_File5.Tag))
        Else
            Call COMMON.ShowMessage("That file no longer exists.", CInt(MessageBoxButtons.OK), CInt(MessageBoxIcon.Error), Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        FormExitType = FormExitOptions.startupOpenModel
        DialogResult = DialogResult.OK
        Close()
    End Sub


    ''' <summary>
    ''' Lets the user pick any model file. If the dialog returns anything other than OK, the handler
    ''' exits and the startup form stays open. FileName is read after the call, so the browse is
    ''' expected to fill it.
    ''' </summary>
    Private Sub BTN_BrowseToFile_Click(sender As Object, e As EventArgs) Handles BTN_BrowseToFile.Click
        Dim UNUSED, FileName As String

        If Dialog.BrowseToFile("Open Model", FileName, UNUSED) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ''form is unloaded from here if ok
        FileToOpen = FileName
        FormExitType = FormExitOptions.startupOpenModel
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Same flow as the browse button, but the process current directory is first moved to the
    ''' Examples folder beside the application.
    ''' </summary>
    Private Sub BTN_ShowExamples_Click(sender As Object, e As EventArgs) Handles BTN_ShowExamples.Click
        Dim UNUSED, FileName As String

        'Set the default file location to Example
        Try
            ' This changes the current directory for the whole process, and it is not restored
            ' afterwards. If the Examples folder cannot be set, the code falls back to the
            ' application folder. If that also fails, the directory is left as it was and the
            ' dialog still opens.
            System.Environment.CurrentDirectory = My.Application.Info.DirectoryPath & "\Examples"
        Catch OutDirError As Exception
            Try
                System.Environment.CurrentDirectory = My.Application.Info.DirectoryPath
            Catch OutDirError2 As Exception
                'Do Nothing
            End Try
        End Try


        If Dialog.BrowseToFile("Open Example Model", FileName, UNUSED) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ''form is unloaded from here if ok
        FileToOpen = FileName
        FormExitType = FormExitOptions.startupOpenModel
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, but the protection search runs only
    ''' while the XTS token state is Unknown or Requested. Once it has been resolved, further
    ''' toggles do nothing here.
    ''' </summary>
    Private Sub CHK_XTS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_XTS.CheckedChanged

        If GlobalMod.XTSTotkenState = GlobalMod.copyproStateEnum.copyproStateUnknown Or GlobalMod.XTSTotkenState = GlobalMod.copyproStateEnum.copyproStateRequested Then

            'If XTSTOKENSTATE has not yet been resolved, look for the protection
            Dim oldCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            ' Shows a localized "Checking" text, and DoEvents lets the label and wait cursor paint
            ' before the search blocks the UI thread.
            LBL_XTS.Text = "** " & GlobalMod.LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "") & " **"
            LBL_XTS.Visible = True
            Application.DoEvents()

            Call FindValidModuleProtection(ModuleEnum.ModuleXTS, False)
            ' SetModuleInfo receives the checkbox, the label and the state that the search just
            ' updated, so it must run after FindValidModuleProtection.
            Call SetModuleInfo(ModuleEnum.ModuleXTS, CHK_XTS, LBL_XTS, GlobalMod.XTSTotkenState)

            Cursor.Current = oldCursor
        End If

    End Sub
    ''' <summary>
    ''' Same unresolved-state probe as XTS, applied to the GSC module with its own checkbox, label
    ''' and token state.
    ''' </summary>
    Private Sub CHK_GSC_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_GSC.CheckedChanged
        If GlobalMod.GSCTotkenState = GlobalMod.copyproStateEnum.copyproStateUnknown Or GlobalMod.GSCTotkenState = GlobalMod.copyproStateEnum.copyproStateRequested Then

            'If GSCTOTKENSTATE has not yet been resolved, look for the protection
            Dim oldCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            LBL_GSC.Text = "** " & GlobalMod.LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "") & " **"
            LBL_GSC.Visible = True
            Application.DoEvents()
            Call FindValidModuleProtection(ModuleEnum.ModuleGSC, False)
            Call SetModuleInfo(ModuleEnum.ModuleGSC, CHK_GSC, LBL_GSC, GlobalMod.GSCTotkenState)

            Cursor.Current = oldCursor
        End If

    End Sub

    ''' <summary>
    ''' Same unresolved-state probe as XTS, applied to the SSL module.
    ''' </summary>
    Private Sub CHK_SSL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SSL.CheckedChanged
        If GlobalMod.SSLTotkenState = GlobalMod.copyproStateEnum.copyproStateUnknown Or GlobalMod.SSLTotkenState = GlobalMod.copyproStateEnum.copyproStateRequested Then

            'If SSLTOKENSTATE has not yet been resolved, look for the protection
            Dim oldCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            LBL_SSL.Text = "** " & GlobalMod.LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "") & " **"
            LBL_SSL.Visible = True
            Application.DoEvents()
            Call FindValidModuleProtection(ModuleEnum.ModuleSSL, False)
            Call SetModuleInfo(ModuleEnum.ModuleSSL, CHK_SSL, LBL_SSL, GlobalMod.SSLTotkenState)

            Cursor.Current = oldCursor
        End If

    End Sub

    Private Sub TXT_Temperature_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_Temperature.KeyDown
    End Sub

    ''' <summary>
    ''' The actual opening of the latest-release page is left to FORMMDI.
    ''' </summary>
    Private Sub LLBL_LatestRelease_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_LatestRelease.LinkClicked
        Dim FathomWebSite As New WebBrowser
        FORMMDI.MNU_HelpWebLatestRelease()
    End Sub

    ''' <summary>
    ''' Asks for the quick-start videos in English units; the Boolean result is not used.
    ''' </summary>
    Private Sub LLBL_QSVideoEnglish_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_QSVideoEnglish.LinkClicked
        Dim UNUSED As Boolean
        UNUSED = LaunchWebVideos(unitsystemEnum.unitsystemEnglish)
    End Sub

    ''' <summary>
    ''' Same as the English video link, but for metric units.
    ''' </summary>
    Private Sub LLBL_QSVideoSI_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_QSVideoSI.LinkClicked
        Dim UNUSED As Boolean
        UNUSED = LaunchWebVideos(unitsystemEnum.unitsystemMetric)
    End Sub

    ''' <summary>
    ''' Both quick-start links call the same FORMMDI routine, which is told which guide to open by
    ''' the unit system.
    ''' </summary>
    Private Sub LLBL_QuickStartEnglish_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_QuickStartEnglish.LinkClicked
        FORMMDI.MNU_HelpQuickStartGuide(unitsystemEnum.unitsystemEnglish)
        'getting start doc
    End Sub

    Private Sub LLBL_QuickStartSI_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_QuickStartSI.LinkClicked
        FORMMDI.MNU_HelpQuickStartGuide(unitsystemEnum.unitsystemMetric)
        'getting start doc
    End Sub

    Private Sub LLBL_AppHelpFileEng_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_AppHelpFileEng.LinkClicked
        FORMMDI.MNU_HelpOverview()
        'Help File
    End Sub

    ''' <summary>
    ''' The English and SI example-help links pass the same number to Get_ExamplesHelp and differ
    ''' only in unit system.
    ''' </summary>
    Private Sub LLBL_ExampleHelpEnglish_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_ExampleHelpEnglish.LinkClicked
        Call Dialog.Get_ExamplesHelp(unitsystemEnum.unitsystemEnglish, 4001)
    End Sub

    Private Sub LBL_ExampleHelpSI_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LBL_ExampleHelpSI.LinkClicked
        Call Dialog.Get_ExamplesHelp(unitsystemEnum.unitsystemMetric, 4001)
    End Sub

    ''' <summary>
    ''' Opens the online tutorial page through LaunchApp; the result is not checked.
    ''' </summary>
    Private Sub LLBL_OnlineTutorials_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_OnlineTutorials.LinkClicked
        Dim UNUSED As Boolean
        UNUSED = LaunchApp("https://www.vendor.example/learning-center/video-tutorials", 1, False, "")
    End Sub

    Private Sub LLBL_Subscriptions_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_Subscriptions.LinkClicked
        'Opens the Subscription Website
        FORMMDI.MNU_HelpWebSubscriptions()
    End Sub

    ''' <summary>
    ''' Refills the pressure and temperature inputs only while the recent-fluid option is selected,
    ''' so changing the combo under another option leaves those inputs alone.
    ''' </summary>
    Private Sub CMB_RecentFluids_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_RecentFluids.SelectedIndexChanged
        If OPT_RecentFluid.Checked Then
            Call FillRecientFluidPandTInputs()
        End If
    End Sub


    ''' <summary>
    ''' Same unresolved-state probe as XTS, applied to the APS module.
    ''' </summary>
    Private Sub CHK_APS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_APS.CheckedChanged

        If GlobalMod.APSTotkenState = GlobalMod.copyproStateEnum.copyproStateUnknown Or GlobalMod.APSTotkenState = GlobalMod.copyproStateEnum.copyproStateRequested Then


            'If APSTOKENSTATE has not yet been resolved, look for the protection
            Dim oldCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            LBL_APS.Text = "** " & GlobalMod.LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "") & " **"
            LBL_APS.Visible = True
            Application.DoEvents()
            Call FindValidModuleProtection(ModuleEnum.ModuleAPS, False)
            Call SetModuleInfo(ModuleEnum.ModuleAPS, CHK_APS, LBL_APS, GlobalMod.APSTotkenState)

            Cursor.Current = oldCursor
        End If
    End Sub

    ''' <summary>
    ''' Same unresolved-state probe as XTS, applied to the ANS module.
    ''' </summary>
    Private Sub CHK_ANS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ANS.CheckedChanged
        If GlobalMod.ANSTotkenState = GlobalMod.copyproStateEnum.copyproStateUnknown Or GlobalMod.ANSTotkenState = GlobalMod.copyproStateEnum.copyproStateRequested Then
            'If ANSTOKENSTATE has not yet been resolved, look for the protection
            Dim oldCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            LBL_ANS.Text = "** " & GlobalMod.LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "") & " **"
            LBL_ANS.Visible = True
            Application.DoEvents()
            Call FindValidModuleProtection(ModuleEnum.ModuleANS, False)
            Call SetModuleInfo(ModuleEnum.ModuleANS, CHK_ANS, LBL_ANS, GlobalMod.ANSTotkenState)

            Cursor.Current = oldCursor
        End If
    End Sub

    ''' <summary>
    ''' Same unresolved-state probe as XTS, applied to the PFA module.
    ''' </summary>
    Private Sub CHK_PFA_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PFA.CheckedChanged
        If GlobalMod.PFATotkenState = GlobalMod.copyproStateEnum.copyproStateUnknown Or GlobalMod.PFATotkenState = GlobalMod.copyproStateEnum.copyproStateRequested Then

            'If PFATOKENSTATE has not yet been resolved, look for the protection
            Dim oldCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            LBL_PFA.Text = "** " & GlobalMod.LanguageObj.GetLangString(GlobalMod.LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "") & " **"
            LBL_PFA.Visible = True
            Application.DoEvents()
            Call FindValidModuleProtection(ModuleEnum.ModulePFA, False)
            Call SetModuleInfo(ModuleEnum.ModulePFA, CHK_PFA, LBL_PFA, GlobalMod.PFATotkenState)

            Cursor.Current = oldCursor
        End If
    End Sub


End Class
