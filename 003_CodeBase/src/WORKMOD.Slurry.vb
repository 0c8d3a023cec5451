''' <summary>
''' The slurry mode of the model: Jalbelia when the project fluid is a Bayer liquor, settling
''' slurry when the settling slurry module (SSL) is on, else none.
''' </summary>
Partial Module WORKMOD

    Friend Function SlurryMode() As slurrymodeEnum
        If SystemData.ProjectFluid IsNot Nothing AndAlso SystemData.ProjectFluid.Length > 1 AndAlso SystemData.ProjectFluid(1) IsNot Nothing _
            AndAlso SystemData.ProjectFluid(1).FluidType = FluidTypeEnum.fluidtypeBayer Then Return slurrymodeEnum.slurrymodeJalbelia
        If SSLEnabled Then Return slurrymodeEnum.slurrymodeSettling
        Return slurrymodeEnum.slurrymodeNone
    End Function

    Friend Function IsSettlingSlurryMode() As Boolean
        Return SlurryMode() = slurrymodeEnum.slurrymodeSettling
    End Function

End Module
