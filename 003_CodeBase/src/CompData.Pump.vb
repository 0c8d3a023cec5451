Partial Module CompData

    ''' <summary>Whether every pipe and junction of the model is defined, so the model can be run (the next menu section opens).</summary>
    Friend Function AutoDefineAll() As Boolean
        Return CheckAllDefined(False)
    End Function

End Module

Partial Module WORKMOD

    ''' <summary>The text of a file dialog's error number.</summary>
    Friend Function CMDialogErrorCheck(ByVal ErrNum As Integer) As String
        Return ErrorToString(ErrNum)
    End Function

End Module
