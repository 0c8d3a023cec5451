''' <summary>
''' The model's solution utilities (ComponentData.SolutionUtilitiesData): the thermal links of its
''' heat exchangers with the second program, run by HeatExchangerLinkManager.Run.
''' </summary>
Friend Module ComponentData

    Friend Class SolutionUtilities
        Friend HeatExchangerLinkManager As New HeatExchangerLinkManager_Cls
    End Class

    Friend SolutionUtilitiesData As New SolutionUtilities

End Module
