''' <summary>Stand-in for the pipe-network program's output window (host program): its panel of tabs.</summary>
Friend Class OutputForm
    Public pnlTabs As New Panel
End Class
