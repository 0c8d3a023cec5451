' Settings of the pipe-network program that the fluid code reads.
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

    ''' <summary>The viscosity models of the system properties dialog's viscosity list (the numbers its model page and checks select on).</summary>
    Friend Enum viscModelConsts
        viscNewtonian = 0
        viscPowerLaw = 3
        viscBingham = 4
        viscWilsonAddieClift = 5
        viscSRC2Layer = 7
    End Enum

End Module
