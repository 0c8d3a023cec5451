''' <summary>A configuration of a pump junction: the raw data file (set key) of its pump curve.</summary>
Friend Class CPumpConfiguration
    Public RawDataFileName As String = ""
End Class
