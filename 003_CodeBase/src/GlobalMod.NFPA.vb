' The NFPA report's access modes (GeneralPref.NFPAAccessMode): a new preference set has none.
Partial Module GlobalMod

    Friend Enum NFPAmodeEnum As Integer
        NFPAmodeUnavailable = 0
        NFPAmodeDisable = 1
        NFPAmodeExhaustive = 2
    End Enum

    ''' <summary>How a pipe's roughness (CPipe.RoughnessType) is given; ResistanceCoeff is the Hazen-Williams C.</summary>
    Friend Enum RoughnessMeasurementTypeEnum As Integer
        Absolute = 0
        Relative = 1
        ResistanceCoeff = 2
    End Enum

    Friend Enum equivLengthLossTypeElbowEnum As Integer
        equivLengthLossTypeElbow45 = 0
        equivLengthLossTypeElbow90Standard = 1
        equivLengthLossTypeElbow90LR = 2
    End Enum

    Friend Enum equivLengthLossTypeValveEnum As Integer
        equivLengthLossTypeValveButterfly = 0
        equivLengthLossTypeValveGate = 1
        equivLengthLossTypeValveSwingCheck = 2
    End Enum

    ''' <summary>
    ''' A fitting's equivalent length: Resistance is its length-to-diameter ratio L/D, EquivLengthFactor
    ''' the equivalent pipe length in feet for a bore of ID inches, scaled for a Hazen-Williams C other
    ''' than 120 by (C / 120)^1.85.
    ''' </summary>
    Private Sub EquivLength(ByVal LtoD As Single, ByVal ID As Single, ByRef Resistance As Single, ByRef EquivLengthFactor As Single, ByVal Roughness As Single)
        Resistance = LtoD
        EquivLengthFactor = CSng(LtoD * ID / 12 * (Roughness / 120) ^ 1.85)
    End Sub

    Friend Sub EquivLengthLossTypeValues_Elbows(ByVal Method As Integer, ByVal ElbowType As equivLengthLossTypeElbowEnum, ByVal ID As Single,
                                                ByRef Resistance As Single, ByRef EquivLengthFactor As Single, ByVal Roughness As Single)
        EquivLength(New Single() {16, 30, 20}(ElbowType), ID, Resistance, EquivLengthFactor, Roughness)
    End Sub

    ''' <summary>A tee with the flow through its branch.</summary>
    Friend Sub EquivLengthLossTypeValues_Tees(ByVal Method As Integer, ByVal TeeType As Integer, ByVal ID As Single,
                                              ByRef Resistance As Single, ByRef EquivLengthFactor As Single, ByVal Roughness As Single)
        EquivLength(60, ID, Resistance, EquivLengthFactor, Roughness)
    End Sub

    Friend Sub EquivLengthLossTypeValues_Valves(ByVal Method As Integer, ByVal ValveType As equivLengthLossTypeValveEnum, ByVal ID As Single,
                                                ByRef Resistance As Single, ByRef EquivLengthFactor As Single, ByVal Roughness As Single)
        EquivLength(New Single() {45, 8, 100}(ValveType), ID, Resistance, EquivLengthFactor, Roughness)
    End Sub

End Module
