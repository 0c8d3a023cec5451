' Runs the dialog where the user picks which units of measure are shown for each unit family,
' which unit is preferred, and the atmospheric pressure. Selecting a row in LST_UnitFamily fills
' LST_UnitsUsed with that family's units, and checking or unchecking a unit there enables or
' disables it for the family. The preferred unit is kept in the family row's text after a tab, and
' StripPreferredUnits reads it back from there. On OK the dialog is validated and
' Transfer_ParameterData copies its state into the shared ParameterData. The save, set-as-default
' and user-default paths reuse the same transfer and load routines, but snapshot ParameterData and
' restore it afterwards. The Loading flag makes the list event handlers return early while code
' fills or checks items.
Imports CodeBase.ReadMod
Imports CodeBase.IOFiles
Public Class UnitPreferenceForm
    ''' <summary>
    ''' True while code fills or checks list items, so that the SelectedIndexChanged and ItemCheck
    ''' handlers return at once instead of reacting to each item.
    ''' </summary>
    Friend Loading As Boolean
    ''' <summary>
    ''' Built in the Load handler as 0 = Both, 1 = English, 2 = Metric. That index is the unit
    ''' system number that GetOption returns and that LoadUnits uses to pick the button to check.
    ''' </summary>
    Dim OPT_UnitSystem() As RadioButton
    ''' <summary>
    ''' Only the page of the selected tab is kept enabled.
    ''' </summary>
    Dim TAB_UnitPrefs_Page() As TabPage

    ''' <summary>
    ''' Shows the description of the unit selected in LST_UnitsUsed, within the family selected in
    ''' LST_UnitFamily. The label is blanked when clearList is True or either list has no selection.
    ''' </summary>
    Private Sub UpdateUnitDescription(ByVal clearList As Boolean)

        ' In EXE_Mode a runtime error skips to the next statement instead of being raised. The
        ' other handlers that have this line behave the same way.
        If EXE_Mode Then On Error Resume Next

        If Loading Then Exit Sub

        Dim unitType As Integer = -1
        Dim unitTypeIndex As Integer = -1
        Dim clear As Boolean = False

        If clearList Then
            clear = True
        Else
            With LST_UnitFamily
                If (.SelectedIndex >= 0) Then
                    unitType = .AFTListSelectedValue
                Else
                    clear = True
                End If
            End With
            ' unitType stays -1 when no family is selected, so the units list is not read and
            ' clear is already True.
            If (unitType >= 0) Then
                With LST_UnitsUsed
                    If (.SelectedIndex >= 0) Then
                        unitTypeIndex = .RENVEVIAListSelectedValue
                    Else
                        clear = True
                    End If
                End With
            End If
        End If

        If clear Then
            LBL_UnitDescription.Text = ""
        Else
            LBL_UnitDescription.ForeColor = Color.Blue
            ' unitTypeIndex is the stored item value, not the list position, and it indexes
            ' UnitType directly.
            LBL_UnitDescription.Text =
              UnitFamily(unitType).UnitType(unitTypeIndex).Description
        End If
    End Sub
    ''' <summary>
    ''' Checks the English units of the selected family, then refills the list so its check marks
    ''' match. Nothing happens when no family is selected.
    ''' </summary>
    Private Sub BTN_SelectAll_English_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SelectAll_English.Click
        If EXE_Mode Then On Error Resume Next

        Dim unitType As Integer
        With LST_UnitFamily
            If (.SelectedIndex < 0) Then
                Exit Sub
            End If
            unitType = .AFTListSelectedValue
        End With
        ' Loading keeps LST_UnitsUsed_ItemCheck from calling EnableUnits or DisableUnits for each
        ' item while the list is rebuilt.
        Loading = True
        SelectEnglishUnits(LST_UnitsUsed, unitType)
        FillAndSelectUnits(LST_UnitsUsed, unitType)
        Loading = False
    End Sub
    ''' <summary>
    ''' Same as the English button, but calls SelectMetricUnits.
    ''' </summary>
    Private Sub BTN_SelectAll_Metric_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SelectAll_Metric.Click
        If EXE_Mode Then On Error Resume Next

        Dim unitType As Integer
        With LST_UnitFamily
            If (.SelectedIndex < 0) Then
                Exit Sub
            End If
            unitType = .AFTListSelectedValue
        End With

        Loading = True
        SelectMetricUnits(LST_UnitsUsed, unitType)
        FillAndSelectUnits(LST_UnitsUsed, unitType)
        Loading = False
    End Sub
    ''' <summary>
    ''' Resets the dialog to both unit systems, rebuilds the unit array, unchecks every item in the
    ''' visible units list, and rebuilds the family rows with default preferred units.
    ''' </summary>
    Private Sub BTN_AppDefaults_Click(sender As System.Object, e As System.EventArgs) Handles BTN_AppDefaults.Click
        If EXE_Mode Then On Error Resume Next

        ParameterData.UnitSystem = unitsystemEnum.unitsystemBoth
        OPT_UnitSystem0.Checked = True 'Both English & Metric

        SetUpUnitArray()

        Dim i As Integer
        ' With Loading set, unchecking the items does not go through the ItemCheck handler.
        Loading = True
        For i = 0 To LST_UnitsUsed.Items.Count - 1
            LST_UnitsUsed.SetItemChecked(i, False)
        Next i
        Loading = False
        SetPreferredDefaults()

        ' With no family selected, the selection handler rebinds LST_UnitsUsed with nothing
        ' between BindStart and BindEnd.
        LST_UnitFamily.SelectedItems.Clear()

        BTN_OK.Focus()
    End Sub
    Private Sub BTN_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles BTN_Cancel.Click

        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    Private Sub BTN_Help_Click(sender As System.Object, e As System.EventArgs) Handles BTN_Help.Click
        Common.GetHelp(Me, "Setting_Preferred_Units.html")
        BTN_OK.Focus()
    End Sub
    ''' <summary>
    ''' Validation runs in a fixed order: at least one unit per family, then the atmospheric
    ''' pressure, then each preferred unit. On the first failure it shows the first tab, selects the
    ''' failing family and returns with the dialog still open.
    ''' </summary>
    Private Sub BTN_OK_Click(sender As System.Object, e As System.EventArgs) Handles BTN_OK.Click
        Const FUNC_NAME As String = "Preference_Unit_Form::BTN_OK_Click"
        Dim validAtmosphericPressure As Boolean = True

        Dim unitFamilyType As Integer
        Dim unitFamilyName As String
        Dim msg As String
        Dim i As Integer

        unitFamilyName = ""
        'Validate
        unitFamilyType = CheckForAtleastOne(-1)
        ' A non-negative result is the family that has no selected unit.
        If unitFamilyType >= 0 Then
            unitFamilyName = GetUnitFamilyName(unitFamilyType)
            msg = "There must be at least one unit selected for:" & vbNewLine & unitFamilyName
            Beep()
            MsgBox(msg, vbExclamation, AFTAppName)
            TAB_UnitPrefs.SelectedIndex = 0
            With LST_UnitFamily
                .AFTListSetSelectedItem(unitFamilyType)
            End With
            Exit Sub
        End If

        ' validAtmosphericPressure comes back False when the entry is rejected.
        ChkSpecWinPress(TXT_AtmosphericPressure,
                                  CMB_AtmosphericPressureUnits,
                                  "Atmospheric Pressure",
                                  validAtmosphericPressure)
        If Not validAtmosphericPressure Then Exit Sub


        'Check to make sure that the preferred unit is valid
        For i = 0 To 37
            ' Covers families 0 to 37 and checks only those that are available.
            ' StripPreferredUnits returns "" when the row has no unit after a tab or the unit is
            ' not in the family. Exit Sub stops at the first such family.
            If UnitFamily(i).FamilyStatus = GlobalMod.UnitStatus.Available Then
                If StripPreferredUnits(i) = "" Then
                    unitFamilyName = GetUnitFamilyName(i)
                    Beep()
                    MsgBox("The preferred unit for " & unitFamilyName & " is not currently available." & vbNewLine &
                           "Please choose another preferred unit.", vbExclamation, AFTAppName)
                    TAB_UnitPrefs.SelectedIndex = 0
                    With LST_UnitFamily
                        .AFTListSetSelectedItem(i)
                        Exit Sub
                    End With
                End If
            End If
        Next i

        Transfer_ParameterData(True)

        ' The main form's property unit combos are reloaded under the new preferences, and the
        ' value boxes are cleared so no number stays paired with a unit list that may have
        ' changed.
        ModelSavedFlag = False
        With MainForm
            LoadStateUnits(.CMB_Property1, .CMB_Property1Units)
            LoadStateUnits(.CMB_Property2, .CMB_Property2Units)
            .TXT_Property1Value1.Clear()
            .TXT_Property1Value2.Clear()
            .TXT_Property2Value1.Clear()
            .TXT_Property2Value2.Clear()
            .TXT_Property1Value1.Focus()
        End With

        DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub

    ''' <summary>
    ''' Reads a chosen .dat file's "[Unit Preferences]" section and redraws the dialog from it.
    ''' ParameterData is then put back from paramBak, so the loaded values live only in the controls
    ''' until OK transfers them.
    ''' </summary>
    Private Sub BTN_LoadPrefs_Click(sender As System.Object, e As System.EventArgs) Handles BTN_LoadPrefs.Click
        ' Errors are skipped here even outside EXE_Mode.
        On Error Resume Next

        Const FALSE_STATUS As Integer = 0
        Dim paramBak As ParameterSpecs = ParameterData

        Dim fileName As String
        Dim dialog As New OpenFileDialog
        fileName = ""
        With dialog
            .Title = "Load Parameter Preferences"
            .Filter = "Data (*.dat)|*.dat|All (*.*)|*.*"
            .DefaultExt = "dat"
            .FileName = "*.dat"
            .Multiselect = False

            ' Any dialog result other than OK or Cancel is reported as an error.
            Select Case .ShowDialog
                Case Windows.Forms.DialogResult.OK
                    fileName = .FileName
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Case Else
                    Dim message As String = "An error occurred while loading your preferences."
                    MsgBox(message, vbCritical, AFTAppName)
                    Exit Sub
            End Select
        End With

        If Not FileExists(fileName) Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ' headingPos stays 0 when the heading is not found; the file is then closed without
        ' UnitPrefRead being called.
        Dim unitFile As Integer = FreeFile()
        FileOpen(unitFile, fileName, OpenMode.Input)
        Dim headingPos As Long = 0
        LoadHeadingData(unitFile, "[Unit Preferences]", headingPos, False)
        Dim dummy As String = ""
        If headingPos > 0 Then
            UnitPrefRead(FALSE_STATUS, dummy)
        End If

        FileClose(unitFile)
        ' LoadUnits must run before ParameterData is restored, because it reads the values just
        ' loaded in order to set the controls.
        LoadUnits()
        ParameterData = paramBak

        Cursor.Current = Cursors.Default

        LST_UnitFamily.SelectedItems.Clear()

        BTN_OK.Focus()
    End Sub
    ''' <summary>
    ''' Writes a title line, a blank line, then the same "[Unit Preferences]" heading that
    ''' BTN_LoadPrefs_Click searches for, followed by SaveUnitPref's output. A saved file can
    ''' therefore be loaded back.
    ''' </summary>
    Private Sub BTN_SavePrefs_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SavePrefs.Click
        Dim ParamBak As ParameterSpecs
        Dim unitFile As Integer

        On Error Resume Next
        Dim dialog As New SaveFileDialog
        With dialog
            .Title = "Save Parameter Preferences"
            .Filter = "Data (*.dat)|*.dat"
            .DefaultExt = "dat"
            .FileName = "*.dat"

            Select Case .ShowDialog
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Case Windows.Forms.DialogResult.OK
                Case Else
                    MsgBox("An error occurred while saving your preferences.", vbCritical, AFTAppName)
                    Exit Sub
            End Select
        End With
        Cursor.Current = Cursors.WaitCursor

        ' The dialog state is pushed into ParameterData only so SaveUnitPref writes it.
        ' The dialog keeps showing it, and reassigning from ParamBak afterwards leaves the
        ' session as it was until OK.
        ParamBak = ParameterData
        ' Cloning gives the backup its own array of the prior preferred units before
        ' Transfer_ParameterData writes new entries.
        ParamBak.PreferredUnits = CType(ParameterData.PreferredUnits.Clone(), String())
        Transfer_ParameterData(False)

        unitFile = FreeFile()
        ' OpenMode.Output creates the file or overwrites an existing one.
        FileOpen(unitFile, dialog.FileName, OpenMode.Output)
        PrintLine(unitFile, AppNameVer & " Unit Preferences ")
        PrintLine(unitFile)
        PrintLine(unitFile, "[Unit Preferences]")

        SaveUnitPref(unitFile)

        FileClose(unitFile)

        LoadUnits()
        ParameterData = ParamBak
        BTN_OK.Focus()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' After the user confirms, writes the dialog's current state to the INI file as the user
    ''' defaults, then restores the session values that the transfer overwrote.
    ''' </summary>
    Private Sub BTN_SetAsDefault_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SetAsDefault.Click
        Dim tmpMsg As String
        Dim unitSys As Integer
        Dim priorPreferredUnits(37) As String
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        tmpMsg = "Setting current window unit preferences as the default will erase all previous user default settings."
        tmpMsg &= " Are you sure you want to change the user defaults?"
        If (MsgBox(tmpMsg, vbYesNo Or vbQuestion, AFTAppName) = vbNo) Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' UnitSystem, PreferredUnits and the atmospheric pressure fields are kept here so that
        ' writing the INI does not change them for the open session.
        Dim priorParam As ParameterSpecs = ParameterData
        unitSys = ParameterData.UnitSystem
        ' The preferred units are copied element by element into a separate array, so the later
        ' restore does not depend on priorParam.
        For i = 0 To 37
            priorPreferredUnits(i) = ParameterData.PreferredUnits(i)
        Next i

        Transfer_ParameterData(False)

        Write_INI_UnitPref()

        ParameterData.UnitSystem = unitSys
        For i = 0 To 37
            ParameterData.PreferredUnits(i) = priorPreferredUnits(i)
        Next i
        ' The pressure fields are restored from priorParam, since Transfer_ParameterData also
        ' overwrote them.
        ParameterData.AtmosphericPressure = priorParam.AtmosphericPressure
        ParameterData.AtmosphericPressureUnits = priorParam.AtmosphericPressureUnits
        ParameterData.PAtmPSIA = priorParam.PAtmPSIA
        Cursor.Current = Cursors.Default

        BTN_OK.Focus()

    End Sub

    ''' <summary>
    ''' Applies the checked unit system to all families 0 to 37. Case 0 adds English and Metric
    ''' units without clearing first; cases 1 and 2 clear the family before selecting one system.
    ''' </summary>
    Private Sub BTN_ApplyDefaultUnits_Click(sender As System.Object, e As System.EventArgs) Handles BTN_ApplyDefaultUnits.Click
        Dim unitSystem As Integer

        If EXE_Mode Then On Error Resume Next

        unitSystem = GetOption(OPT_UnitSystem)

        Dim unitFamilyType As Integer
        For unitFamilyType = 0 To 37
            Select Case unitSystem
                Case 0
                    SelectEnglishUnits(LST_UnitsUsed, unitFamilyType)
                    SelectMetricUnits(LST_UnitsUsed, unitFamilyType)
                Case 1
                    DeselectAllUnits(LST_UnitsUsed, unitFamilyType)
                    SelectEnglishUnits(LST_UnitsUsed, unitFamilyType)
                Case 2
                    DeselectAllUnits(LST_UnitsUsed, unitFamilyType)
                    SelectMetricUnits(LST_UnitsUsed, unitFamilyType)
                Case Else
            End Select
        Next unitFamilyType
        ' SetPreferredDefaults rebuilds the family list and loses its selection, so the selected
        ' family's value is remembered here.
        Dim listIndex As Integer = -1
        With LST_UnitFamily
            If (.SelectedIndex >= 0) Then
                listIndex = .AFTListSelectedValue
            End If
        End With

        SetPreferredDefaults()
        If listIndex > -1 Then
            ' The remembered value is first mapped back to a list position with
            ' Find_ListBox_ItemData_ListIndex.
            LST_UnitFamily.AFTListSetSelectedItem(Find_ListBox_ItemData_ListIndex(LST_UnitFamily, listIndex))
        End If
    End Sub
    ''' <summary>
    ''' Rewrites the selected family row as the family name, a tab, and the chosen unit;
    ''' StripPreferredUnits later parses this text. For example, family "Length" with unit "ft"
    ''' gives "Length" &amp; vbTab &amp; "ft".
    ''' </summary>
    Private Sub BTN_SetAsPreferred_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SetAsPreferred.Click
        Dim selectedTypeIndex As Integer
        Dim fText As String
        Dim tmpPreferredUnitsList() As RENVEVIAListItem

        If EXE_Mode Then On Error Resume Next

        If LST_UnitsUsed.SelectedIndex < 0 Then
            Beep()
            Dim msg As String = "Please choose one of the units in the ""Units to be Used"" list (on the right) to set as the preferred unit."
            MsgBox(msg, vbInformation, AFTAppName)
            Exit Sub
        End If

        selectedTypeIndex = LST_UnitFamily.AFTListSelectedValue

        fText = GetUnitFamilyName(selectedTypeIndex)
        fText &= vbTab & LST_UnitsUsed.RENVEVIAListSelectedNameText

        CType(LST_UnitFamily.SelectedItem, RENVEVIAListItem).Name = fText

        Dim i As Integer
        ' All rows are copied out and added back between BindStart and BindEnd so the list redraws
        ' with the new Name, then the same family is selected again by value.
        ReDim tmpPreferredUnitsList(LST_UnitFamily.Items.Count - 1)
        For i = 0 To tmpPreferredUnitsList.Count - 1
            tmpPreferredUnitsList(i) = LST_UnitFamily.AFTList(i)
        Next i
        LST_UnitFamily.BindStart()
        For i = 0 To tmpPreferredUnitsList.Count - 1
            LST_UnitFamily.AFTListAdd(tmpPreferredUnitsList(i).Name,
                                      tmpPreferredUnitsList(i).Value)
        Next i
        LST_UnitFamily.BindEnd()
        LST_UnitFamily.AFTListSetSelectedItem(selectedTypeIndex)
    End Sub

    ''' <summary>
    ''' Reloads the dialog from the user defaults in the INI file. It returns silently when
    ''' CheckINIFile fails and reports when Read_INI_UnitPref finds nothing.
    ''' </summary>
    Private Sub BTN_UserDefaults_Click(sender As System.Object, e As System.EventArgs) Handles BTN_UserDefaults.Click
        Dim unitSystem As Integer
        Dim i As Integer
        Dim checkFailed As Boolean
        Dim gotoDefaults As Boolean
        Dim priorPreferredUnits(37) As String

        If EXE_Mode Then On Error Resume Next

        unitSystem = ParameterData.UnitSystem

        For i = 0 To 37
            priorPreferredUnits(i) = ParameterData.PreferredUnits(i)
        Next i

        checkFailed = False
        CheckINIFile(checkFailed)

        If checkFailed Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        gotoDefaults = False
        ' LoadUnits shows the INI values; after that only the unit system and the preferred units
        ' are put back into ParameterData.
        If Read_INI_UnitPref(gotoDefaults) Then
            LoadUnits()
            ParameterData.UnitSystem = unitSystem
            For i = 0 To 37
                ParameterData.PreferredUnits(i) = priorPreferredUnits(i)
            Next i
            Cursor.Current = Cursors.Default
            LST_UnitFamily.SelectedItems.Clear()
            BTN_OK.Focus()
            Exit Sub
        End If

        MsgBox("Could not find user defaults.", vbExclamation, AFTAppName)
    End Sub
    ''' <summary>
    ''' Checks run in order: an empty value or one equal to lastUsed returns first, then a unit
    ''' index of 0 or less returns. Only a found unit whose status is Unavailable reaches
    ''' EnableUnits.
    ''' </summary>
    Private Sub CheckAndSetUnits(ByVal units As String, ByVal familyType As Integer, ByVal lastUsed As String, ByVal flag As Integer)
        Dim unitIndex As Integer

        If units = EMPTY_VALUE Then
            flag = 0
            Exit Sub
        End If

        If (units = lastUsed) Then
            flag = 0
            Exit Sub
        End If
        unitIndex = GetUnitIndex(familyType, units)
        If unitIndex <= 0 Then
            flag = -1
            Exit Sub
        End If

        If GetUnitStatus(familyType, unitIndex) = GlobalMod.UnitStatus.Unavailable Then
            flag = 1
            EnableUnits(familyType, unitIndex)
        End If

        lastUsed = units

    End Sub

    ''' <summary>
    ''' Returns the index of the checked unit system button: 0 Both, 1 English, 2 Metric.
    ''' </summary>
    Private Function FindUnitSystem() As Integer

        Return GetOption(OPT_UnitSystem)

    End Function

    ''' <summary>
    ''' With no family selected, the units list is rebound empty. Otherwise the list is hidden and
    ''' Loading is set while it is filled, which also makes the ItemCheck handler skip the fill.
    ''' </summary>
    Private Sub LST_UnitFamily_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles LST_UnitFamily.SelectedIndexChanged

        If Loading Then Exit Sub

        If EXE_Mode Then On Error Resume Next
        Dim unitFamilyType As Integer

        With LST_UnitFamily
            If (.SelectedIndex < 0) Then
                Me.LST_UnitsUsed.BindStart()
                Me.LST_UnitsUsed.BindEnd()
            Else
                unitFamilyType = .AFTListSelectedValue
                Loading = True
                LST_UnitsUsed.Visible = False
                FillAndSelectUnits(LST_UnitsUsed, unitFamilyType)
                LST_UnitsUsed.Visible = True
                Loading = False
                UpdateUnitDescription(False)
            End If
        End With

    End Sub
    ''' <summary>
    ''' Metric defaults only apply to the Both system; SetPreferredDefaults reads this box only when
    ''' the system is 0.
    ''' </summary>
    Private Sub OPT_UnitSystem_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_UnitSystem0.CheckedChanged, OPT_UnitSystem1.CheckedChanged, OPT_UnitSystem2.CheckedChanged
        If OPT_UnitSystem0.Checked Then
            CHK_MetricDefaults.Enabled = True
        Else
            CHK_MetricDefaults.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Every page is disabled and then only the selected one is enabled again. The page array holds
    ''' two entries.
    ''' </summary>
    Private Sub TAB_UnitPrefs_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TAB_UnitPrefs.SelectedIndexChanged
        Dim i As Integer
        For i = 0 To TAB_UnitPrefs.TabPages.Count - 1
            TAB_UnitPrefs_Page(i).Enabled = False
        Next i
        TAB_UnitPrefs_Page(TAB_UnitPrefs.SelectedIndex).Enabled = True
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the check state changes, so IsChecked reports the state being left. A
    ''' checked unit is therefore being unchecked and goes to DisableUnits. The selected item is
    ''' used rather than e.Index.
    ''' </summary>
    Private Sub LST_UnitsUsed_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_UnitsUsed.ItemCheck
        If Loading Then Exit Sub

        If EXE_Mode Then On Error Resume Next
        Dim unitFamilyType As Integer

        With LST_UnitFamily
            unitFamilyType = .AFTListSelectedValue
        End With
        With LST_UnitsUsed
            ' The Visible test skips changes made while the selection handler fills the hidden
            ' list.
            If (.SelectedIndex >= 0) And (.Visible) Then
                Dim unitType As Integer = .RENVEVIAListSelectedValue
                If .RENVEVIAListItemDataIsChecked(unitType) Then
                    DisableUnits(unitFamilyType, unitType)
                Else
                    EnableUnits(unitFamilyType, unitType)
                End If
                Me.BTN_SetAsPreferred.Enabled = True
            End If
        End With
        UpdateUnitDescription(False)

    End Sub
    ''' <summary>
    ''' Pushes ParameterData into the controls: it checks the unit system button and rebuilds the
    ''' family rows. The stored pressure is shown only when its unit is in the combo; otherwise the
    ''' dialog falls back to 1 atm, adding "atm" if the combo lacks it.
    ''' </summary>
    Private Sub LoadUnits()

        OPT_UnitSystem(ParameterData.UnitSystem).Checked = True

        FillFamilyTypes(LST_UnitFamily, True)
        Load_PressureAbsolute_Units(CMB_AtmosphericPressureUnits)
        With ParameterData
            If (Change_ComboBox_ListIndex(CMB_AtmosphericPressureUnits,
                                          Trim(.AtmosphericPressureUnits))) Then
                TXT_AtmosphericPressure.Text = Trim(Str(.AtmosphericPressure))
            Else
                TXT_AtmosphericPressure.Text = "1"
                If Not Change_ComboBox_ListIndex(CMB_AtmosphericPressureUnits, "atm") Then
                    ' Items.Add returns the new item's index, which becomes the selection.
                    CMB_AtmosphericPressureUnits.SelectedIndex = CMB_AtmosphericPressureUnits.Items.Add("atm")
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' Fills PreferredUnits with the defaults for the chosen system only long enough for
    ''' FillFamilyTypes to build the rows from them, then restores the array. The new defaults
    ''' therefore exist only in the row text until OK. For example, Both with the metric box checked
    ''' takes GetDefaultUnits(i, 2).
    ''' </summary>
    Private Sub SetPreferredDefaults()
        Dim unitSystem As Integer
        Dim priorPreferredUnits(37) As String
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        For i = 0 To 37
            priorPreferredUnits(i) = ParameterData.PreferredUnits(i)
        Next i
        unitSystem = FindUnitSystem()
        If unitSystem = 0 And Me.CHK_MetricDefaults.Checked Then
            unitSystem = 2
        End If
        For i = 0 To 37
            ParameterData.PreferredUnits(i) = GetDefaultUnits(i, unitSystem)
        Next i
        ' Set the units in the lists
        FillFamilyTypes(LST_UnitFamily, True)
        'Restore the preferred units array
        For i = 0 To 37
            ParameterData.PreferredUnits(i) = priorPreferredUnits(i)
        Next i

        ' The pressure is set directly in ParameterData and is not part of the restore above.
        ParameterData.AtmosphericPressure = 1
        ParameterData.AtmosphericPressureUnits = "atm"
    End Sub
    ''' <summary>
    ''' Returns the text after the first tab in the family's row, or "" when the row is missing, has
    ''' no tab, or names a unit not in the family. For example, with "Length" &amp; vbTab &amp;
    ''' "ft", InStr gives 7 (1-based), so Substring(7, 9 - 7) yields "ft".
    ''' </summary>
    Private Function StripPreferredUnits(ByVal unitType As Integer) As String

        If EXE_Mode Then On Error Resume Next

        Dim tmpIndex As Integer
        Dim tmpStr As String
        Dim posTab As Integer
        Dim uStr As String

        tmpIndex = LST_UnitFamily.AFTListGetIndex(unitType)
        tmpStr = ""
        If tmpIndex >= 0 Then
            tmpStr = CType(LST_UnitFamily.Items(tmpIndex), RENVEVIAListItem).Name
        Else
            Return ""
        End If
        posTab = InStr(tmpStr, vbTab)
        If posTab = 0 Then
            Return ""
        End If
        uStr = tmpStr.Substring(posTab, Len(tmpStr) - posTab)

        If Not IsUnitsInFamily(unitType, uStr) Then uStr = ""
        StripPreferredUnits = uStr

    End Function
    ''' <summary>
    ''' Copies the dialog into ParameterData. Unavailable families keep their earlier preferred
    ''' unit.
    ''' </summary>
    Private Sub Transfer_ParameterData(ByVal connectDB As Boolean)
        Dim i As Integer

        With ParameterData

            .UnitSystem = FindUnitSystem()

            For i = 0 To 37
                If UnitFamily(i).FamilyStatus = GlobalMod.UnitStatus.Available Then
                    .PreferredUnits(i) = StripPreferredUnits(i)
                End If
            Next i

            ' Val reads the leading number, so "1.5x" gives 1.5. An empty box leaves
            ' AtmosphericPressure unchanged, marks the units empty and uses 14.7 for PAtmPSIA.
            If Len(TXT_AtmosphericPressure.Text) > 0 Then
                .AtmosphericPressure = Val(TXT_AtmosphericPressure.Text)
                .AtmosphericPressureUnits = CMB_AtmosphericPressureUnits.Text
                .PAtmPSIA = ConvertPressure(.AtmosphericPressure,
                                            .AtmosphericPressureUnits, "")

            Else
                .AtmosphericPressureUnits = EMPTY_VALUE
                .PAtmPSIA = 14.7
            End If

        End With

    End Sub
    ''' <summary>
    ''' Loading stays True through the whole setup so that handlers fired by LoadUnits and by
    ''' clearing the selection do nothing. The button and page arrays must exist before LoadUnits,
    ''' which indexes OPT_UnitSystem.
    ''' </summary>
    Private Sub UnitPreferenceForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        Loading = True

        SetFonts(Me)
        ReDim OPT_UnitSystem(2)
        OPT_UnitSystem(0) = OPT_UnitSystem0 'Both
        OPT_UnitSystem(1) = OPT_UnitSystem1 'English
        OPT_UnitSystem(2) = OPT_UnitSystem2 'Metric
        ReDim TAB_UnitPrefs_Page(1)
        TAB_UnitPrefs_Page(0) = TAB_UnitPrefs_Page0
        TAB_UnitPrefs_Page(1) = TAB_UnitPrefs_Page1
        ' A single click toggles an item's check mark.
        LST_UnitsUsed.CheckOnClick = True

        BTN_AppDefaults.Text = AppName & " &Defaults"

        LoadUnits()

        UpdateUnitDescription(True)

        TAB_UnitPrefs.SelectedIndex = 0
        LST_UnitFamily.SelectedItems.Clear()

        ' The first tab's page starts enabled and the rest disabled, following the same rule as
        ' the tab change handler.
        TAB_UnitPrefs_Page(0).Enabled = True
        For i = 1 To TAB_UnitPrefs.TabCount - 1
            TAB_UnitPrefs_Page(i).Enabled = False
        Next i

        Cursor.Current = Cursors.Default
        Loading = False
    End Sub

    ''' <summary>
    ''' Unchecks all units of the selected family.
    ''' </summary>
    Private Sub BTN_ClearAll_Click(sender As System.Object, e As System.EventArgs) Handles BTN_ClearAll.Click

        With LST_UnitFamily
            DeselectAllUnits(LST_UnitsUsed, .AFTListSelectedValue)
        End With

    End Sub
    ''' <summary>
    ''' The description is updated only when a unit is actually selected.
    ''' </summary>
    Private Sub LST_UnitsUsed_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles LST_UnitsUsed.SelectedIndexChanged

        If Loading Then Exit Sub

        With LST_UnitsUsed
            If (.SelectedIndex >= 0) Then
                Me.UpdateUnitDescription(False)
            End If
        End With

    End Sub

End Class
