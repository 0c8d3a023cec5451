Partial Module CompData

    ''' <summary>Whether every pipe and junction of the model is defined, so the model can be run (the next menu section opens).</summary>
    Friend Function AutoDefineAll() As Boolean
        If MaxPipeIndex < 1 OrElse MaxJctIndex < 1 Then Return False
        For PipeIndex As Integer = 1 To MaxPipeIndex
            If Not PipeObj(PipeIndex).Defined Then Return False
        Next
        For JctIndex As Integer = 1 To MaxJctIndex
            Dim Specific As Object = JctObj(JctIndex).SpecificJunctionType
            If Specific Is Nothing OrElse Not Specific.JctConnectionsOK(JctObj(JctIndex)) OrElse Not Specific.JctPropertiesOK(JctObj(JctIndex), False) Then Return False
        Next
        Return True
    End Function

End Module

Partial Module WORKMOD

    ''' <summary>The text of a file dialog's error number.</summary>
    Friend Function CMDialogErrorCheck(ByVal ErrNum As Integer) As String
        Return ErrorToString(ErrNum)
    End Function

End Module
