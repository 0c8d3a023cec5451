''' <summary>
''' Copies the NFPA preferences from GeneralPref into the options form when it loads, and keeps the
''' controls inside FRM_EnableNFPA enabled or disabled to match the enable checkbox. Loading sets
''' the checkbox and then calls its change handler directly, so the handler's defaults apply before
''' the stored mode, HW value and ambient pressure are written.
''' </summary>
Friend Class OptionsInterfaceNFPA

#Region "Form Events"

    Private Sub OptionGenOther_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        SetFonts(Me)
        LoadInterfaceNFPA()
    End Sub

    Private Sub LoadInterfaceNFPA()

        Load_PressureAbsolute_Units(CMB_AmbientPressureUnits)

        ' An unavailable mode unchecks NFPA and selects Exhaustive; any other mode checks NFPA and
        ' restores the stored values.
        Select Case GeneralPref.NFPAAccessMode
            Case NFPAmodeEnum.NFPAmodeUnavailable
                CHK_NFPAEnable.Checked = False
                OPT_Exhaustive.Checked = True
                ' Called directly because setting Checked raises CheckedChanged only when the
                ' value changes, so the enabled state is applied even if the box already had this
                ' value.
                CHK_NFPAEnable_CheckedChanged(CHK_NFPAEnable, New System.EventArgs())
            Case Else
                CHK_NFPAEnable.Checked = True
                CHK_NFPAEnable_CheckedChanged(CHK_NFPAEnable, New System.EventArgs())
                ' This runs after the handler, which forces Exhaustive, so the stored mode decides
                ' the final choice.
                If GeneralPref.NFPAAccessMode = NFPAmodeEnum.NFPAmodeExhaustive Then
                    OPT_Exhaustive.Checked = True
                Else
                    OPT_QuickEasy.Checked = True
                End If

                ' A stored value of zero or less falls back to 120.
                If GeneralPref.NFPAHWValue > 0 Then
                    TXT_HWValue.Text = GeneralPref.NFPAHWValue.ToString
                Else
                    TXT_HWValue.Text = "120"
                End If

                ' If the unit lookup returns -1, the stored pressure is shown; any other result
                ' resets the field to 1 atm.
                Select Case Change_ComboBox_ListIndex(CMB_AmbientPressureUnits, GeneralPref.NFPAAmbientPressureUnits.Trim, False, False, False)
                    Case -1
                        TXT_AmbientPressure.Text = ToSTR(GeneralPref.NFPAAmbientPressure)
                    Case Else
                        TXT_AmbientPressure.Text = "1"
                        Change_ComboBox_ListIndex(CMB_AmbientPressureUnits, "atm", False, False, False)
                End Select
        End Select

        ' The hidden configuration frame's space is reused by moving the initial values frame up,
        ' and the enclosing frame is resized to end 10 units below it.
        FRM_Configuration.Visible = False
        FRM_InitialValues.Top = FRM_Configuration.Top
        FRM_EnableNFPA.Height = FRM_InitialValues.Top + FRM_InitialValues.Height + 10

    End Sub

    Private Sub CHK_NFPAEnable_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_NFPAEnable.CheckedChanged
        'If the user enable the NFPA, the enable all the options and set a default value
        If CHK_NFPAEnable.CheckState = CheckState.Checked Then
            EnableControlsInContainer(UserOptionsForm, FRM_EnableNFPA, True, True, True)
            OPT_QuickEasy.Enabled = False
            OPT_Exhaustive.Checked = True
            If OPT_Exhaustive.Checked = False And OPT_QuickEasy.Checked = False Then
                OPT_QuickEasy.Checked = True
            End If

            ' Empty fields get defaults, 120 here and 1 atm below; existing text is kept.
            With TXT_HWValue
                If String.IsNullOrEmpty(.Text) Then
                    .Text = "120"
                End If
            End With

            With TXT_AmbientPressure
                If String.IsNullOrEmpty(.Text) Then
                    .Text = "1"
                    Change_ComboBox_ListIndex(CMB_AmbientPressureUnits, "atm", False, False, False)
                End If
            End With
        Else
            EnableControlsInContainer(UserOptionsForm, FRM_EnableNFPA, False, False, False)
        End If
    End Sub

#End Region

End Class
