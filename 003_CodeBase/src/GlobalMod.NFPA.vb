' The NFPA report's access modes (GeneralPref.NFPAAccessMode): a new preference set has none.
Partial Module GlobalMod

    Friend Enum NFPAmodeEnum As Integer
        NFPAmodeUnavailable = 0
        NFPAmodeDisable = 1
        NFPAmodeExhaustive = 2
    End Enum

End Module
