''' <summary>Stand-in for the pipe-network program's output window (host program): its panel of tabs.</summary>
Friend Class OutputForm

    Private mvarTabs As Panel

    ''' <summary>Made when first asked for (a control needs a display).</summary>
    Public ReadOnly Property pnlTabs() As Panel
        Get
            If mvarTabs Is Nothing Then mvarTabs = New Panel
            Return mvarTabs
        End Get
    End Property

End Class
