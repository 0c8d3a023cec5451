' Settings of the pipe-network program that the fluid code and the version checks read.
Partial Module GlobalMod

    ''' <summary>The user's choice of the old Jalbelia property library for Bayer liquors.</summary>
    Friend UseOldJalbeliaProps As Boolean

End Module

''' <summary>The solid property groups the system properties dialog refreshes (SolidsPropertyAll: all of them).</summary>
Friend Enum solidsPropertyEnum
    SolidsPropertyAll
    SolidsPropertyDensity
    solidsPropertyBulkModulus
    solidsPropertyD50
    solidsPropertyD85
    solidsPropertyMExponent
    solidsPropertyVoVs
End Enum

Partial Module GlobalMod

    ''' <summary>The viscosity models of the system properties dialog's viscosity list.</summary>
    Friend Enum viscModelConsts
        viscNewtonian
        viscPowerLaw
        viscBingham
        viscWilsonAddieClift
        viscSRC2Layer
    End Enum

End Module
