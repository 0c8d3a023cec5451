''' <summary>
''' Stand-in for the pipe-network program's transient event fields (host program): the event
''' parameter list comes from the host's table of event parameters, which is absent, so the list
''' holds none; an event frame shows its controls and keeps its multi-condition control in its Tag.
''' </summary>
Partial Module PIPEMod

    Friend Sub LoadEventsinCombo(ByVal Combo As AFTComboBox)
        Combo.BindStart()
        Combo.BindEnd()
    End Sub

    Friend Sub LoadFieldsforEvent(ByVal EventType As EventEnum, ByVal Frame As Control, ByVal Owner As Form, ByVal Index As Integer)
        If Frame.Tag Is Nothing Then Frame.Tag = New EventMultiCondition_UC
        For Each Item As Control In Frame.Controls
            Item.Visible = True
        Next
    End Sub

End Module

''' <summary>The host's control for an event made of several conditions: the ID of the condition set in use.</summary>
Friend Class EventMultiCondition_UC
    Inherits UserControl
    Friend Property EventMultiConditionCurrentID As String
End Class
