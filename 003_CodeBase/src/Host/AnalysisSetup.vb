''' <summary>
''' Stand-in for the pipe-network program's Analysis Setup window (host program): the status a model
''' section reports to it, and the line it lists for a setting that differs between two models.
''' </summary>
Friend Class AnalysisSetup

    Friend Enum Status As Integer
        Undefined
        OptionalDefault
        OptionalUserDefined
    End Enum

    Friend Class DataSection
        Friend Shared Function GetDifferenceStringForInput(ByVal Label As String, ByVal OtherValue As String, ByVal ThisValue As String) As String
            Return Label & ": " & OtherValue & " -> " & ThisValue
        End Function
    End Class

End Class
