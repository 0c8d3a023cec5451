' The standard set-up and clean-up of the dialogs' forms.
Partial Module CommonControls

    Friend Enum stdFormStyleEnum As Integer
        stdFormStyleNormal = 0
        stdFormStyleEditDialog = 1
    End Enum

    ''' <summary>An edit dialog gets a fixed dialog border, no minimize or maximize box and no taskbar button; other styles keep the form as designed.</summary>
    Friend Sub SetFormStyles(ByVal Form As Form, ByVal Style As Integer)
        If Style <> stdFormStyleEnum.stdFormStyleEditDialog Then Exit Sub
        Form.FormBorderStyle = FormBorderStyle.FixedDialog
        Form.MinimizeBox = False
        Form.MaximizeBox = False
        Form.ShowInTaskbar = False
    End Sub

    ''' <summary>Binds every list control of the form (AFTComboBox, AFTListBox, ...) to its empty list, so the items added later show at once.</summary>
    Friend Sub InitListControls(ByVal Parent As Control)
        For Each Child As Control In Parent.Controls
            If TypeOf Child Is AFTListControl Then
                CType(Child, AFTListControl).BindStart()
                CType(Child, AFTListControl).BindEnd()
            End If
            InitListControls(Child)
        Next
    End Sub

    ''' <summary>Disposes the form's controls, their own controls first.</summary>
    Friend Sub DisposeControls(ByVal Parent As Control)
        For Each Child As Control In Parent.Controls.Cast(Of Control).ToArray()
            DisposeControls(Child)
            Child.Dispose()
        Next
    End Sub

    Friend Function IsCheckBoxChecked(ByVal Box As CheckBox) As Boolean
        Return Box.Checked
    End Function

End Module
