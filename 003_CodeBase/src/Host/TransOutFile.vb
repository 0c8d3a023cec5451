''' <summary>
''' Stand-in for the host program's transient output file, the results its solver writes. The
''' solver is the absent host's, so no results file is ever there: the file does not open and
''' tests that need output report that there is none.
''' </summary>
Friend Module TransOutFileMod

    Friend Enum TransObjTypeEnum As Integer
        TransObjTypePipe = 1
        TransObjTypeJct = 2
    End Enum

    Friend TransOutFile As New CTransOutFile

End Module

Friend Class CTransOutFile

    Friend ReadOnly Property FileIsOpen As Boolean
        Get
            Return False
        End Get
    End Property

    Friend Sub OpenFile(ByVal ShowErrors As Boolean, ByVal TimeIndex As Integer, ByVal ReadOnlyAccess As Boolean)
    End Sub

    Friend Sub CloseFile(ByVal ShowErrors As Boolean)
    End Sub

    ''' <summary>A value of the results; there are none to read, as the file never opens.</summary>
    Friend Function GetSingleValue(ByVal ObjType As TransObjTypeEnum, ByVal ObjIndex As Integer, ByVal Parameter As Integer, ByVal TimeIndex As Integer,
                                   ByVal Station As Integer, ByVal Units As String, ByVal Steady As Boolean, ByVal Position As Long) As Single
        Throw New InvalidOperationException("The transient output file is not open.")
    End Function

End Class
