Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

' The junction module's helpers for the junction editors (WeirForm, JetPumpForm): they move the
' data that all junctions share between a junction editor and its junction, through
' iCommonJunctionForm.
Partial Module JUNCTION

    ''' <summary>Shows the junction's number and name in the editor.</summary>
    Friend Sub SetupJctName(ByVal Form As iCommonJunctionForm)
        With Form.cFormJCTObj
            Form.cTXT_JctNumber.Text = If(Form.cCurrentJctIndex > 0, CStr(.Number), "")
            Form.cCMB_Name.Text = .Name
        End With
    End Sub

    ''' <summary>Loads the data all junctions share into the editor: elevations, initial pressure and temperature, special condition, notes.</summary>
    Friend Sub LoadCommonJctData(ByVal Form As iCommonJunctionForm)
        With Form.cFormJCTObj
            If Change_ComboBox_ListIndex(Form.cCMB_ElevationUnits, .ElevationUnits) Then
                Form.cTXT_Elevation.Text = CStr(.Elevation)
                Form.cTXT_ElevationOut.Text = CStr(.ElevationOut)
            End If
            SetCheckBox(Form.cCHK_ElevationSame, Not .SecondElevationUsed)
            If Change_ComboBox_ListIndex(Form.cCMB_InitialPressureUnits, .InitialPressureUnits) Then Form.cTXT_InitialPressure.Text = CStr(.InitialPressure)
            If Change_ComboBox_ListIndex(Form.cCMB_InitialTemperatureUnits, .InitialTemperatureUnits) Then Form.cTXT_InitialTemperature.Text = CStr(.InitialTemperature)
            If .SpecialCondition = specialconditionEnum.Specialconditiontypenone Then
                Form.cOPT_SpecialCondition_None.Checked = True
            Else
                Form.cOPT_SpecialCondition_Alt2.Checked = True
            End If
            Form.cTXT_Notes.Text = .Notes
        End With
    End Sub

    ''' <summary>
    ''' Takes the data all junctions share from the editor into its junction, the reverse of
    ''' LoadCommonJctData. With ChangeTag the number typed in the editor becomes the junction's.
    ''' </summary>
    Friend Sub XferCommonJctData(ByVal Form As iCommonJunctionForm, ByVal ChangeTag As Boolean)
        With Form.cFormJCTObj
            If ChangeTag AndAlso IsNumeric(Form.cTXT_JctNumber.Text) Then .Number = CInt(Form.cTXT_JctNumber.Text)
            .Name = Form.cCMB_Name.Text
            .Elevation = CSingle(Form.cTXT_Elevation.Text, False, False)
            .SecondElevationUsed = Form.cCHK_ElevationSame.CheckState = CheckState.Unchecked
            .ElevationOut = If(.SecondElevationUsed, CSingle(Form.cTXT_ElevationOut.Text, False, False), .Elevation)
            .ElevationUnits = Form.cCMB_ElevationUnits.Text
            .InitialPressure = CSingle(Form.cTXT_InitialPressure.Text, False, False)
            .InitialPressureUnits = Form.cCMB_InitialPressureUnits.Text
            .InitialTemperature = CSingle(Form.cTXT_InitialTemperature.Text, False, False)
            .InitialTemperatureUnits = Form.cCMB_InitialTemperatureUnits.Text
            .SpecialCondition = If(Form.cOPT_SpecialCondition_None.Checked, specialconditionEnum.Specialconditiontypenone, specialconditionEnum.Specialconditiontypeignore)
            .Notes = Form.cTXT_Notes.Text
        End With
    End Sub

    Friend Sub SetCheckBox(ByVal Box As CheckBox, ByVal Checked As Boolean)
        Box.CheckState = If(Checked, CheckState.Checked, CheckState.Unchecked)
    End Sub

    ''' <summary>Marks the notes tab with image 2 while the notes hold text, as the other tabs mark their data.</summary>
    Friend Sub CheckNotesOnTab(ByVal Tab As RENVEVIATabPage, ByVal Notes As String)
        Tab.ImageIndex = If(String.IsNullOrEmpty(Trim(Notes)), -1, 2)
    End Sub

    ''' <summary>As EnableTextBox for a grid: a disabled grid is greyed and takes no edits; SetEnable disables the control too.</summary>
    Friend Sub EnableGrid(ByVal Grid As C1FlexGridClassic, ByVal State As Boolean, Optional ByVal SetEnable As Boolean = False)
        With Grid
            .Editable = If(State, EditableSettings.flexEDKbdMouse, EditableSettings.flexEDNone)
            .BackColor = If(State, SystemColors.Window, SystemColors.Control)
            If State Or SetEnable Then .Enabled = State
        End With
    End Sub

    ''' <summary>Hides the controls of an event frame; LoadFieldsforEvent shows the ones an event uses.</summary>
    Friend Sub HideAllControlsinFrame(ByVal Form As Form, ByVal Frame As Control)
        For Each Item As Control In Frame.Controls
            Item.Visible = False
        Next
    End Sub

End Module
