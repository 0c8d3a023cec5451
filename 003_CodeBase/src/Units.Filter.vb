' The unit system, unit filter and industry unit sets the start-up dialog chooses (the units shown
' in every unit list), and its sample of units.
Partial Module Units

    ''' <summary>The unit families the start-up dialog's sample shows (values are family indexes).</summary>
    Friend Enum unittypeidENUM As Integer
        unittypeidCOMBUSTION = UNIT_TYPE_TEMPERATURE
        unittypeidTANKDESIGN = UNIT_TYPE_VOLUME
        unittypeidPLANTDESIGN = UNIT_TYPE_PRESSURE
        unittypeidHYSTORAGE = UNIT_TYPE_DENSITY
        unittypeidBATCH = UNIT_TYPE_FLOW_RATE_MASS
        unittypeidTANKFM = UNIT_TYPE_FLOW_RATE_VOL
    End Enum

    ''' <summary>The families of each industry (ParameterData.UnitIndustries: 0 petroleum, 1 civil, 2 pipeline, 3 ducting, 4 slurry, 5 compressed air), all of whose units it adds.</summary>
    Private ReadOnly IndustryFamilies As Integer()() = {
        New Integer() {UNIT_TYPE_VOLUME, UNIT_TYPE_FLOW_RATE_VOL, UNIT_TYPE_DENSITY},
        New Integer() {UNIT_TYPE_LENGTH, UNIT_TYPE_FLOW_RATE_VOL, UNIT_TYPE_HEAD_GRADIENT},
        New Integer() {UNIT_TYPE_LENGTH, UNIT_TYPE_PRESSURE, UNIT_TYPE_FLOW_RATE_MASS},
        New Integer() {UNIT_TYPE_PRES_DIFF, UNIT_TYPE_VELOCITY, UNIT_TYPE_FLOW_RATE_VOL},
        New Integer() {UNIT_TYPE_DENSITY, UNIT_TYPE_VISCOSITY, UNIT_TYPE_PERCENT},
        New Integer() {UNIT_TYPE_PRESSURE, UNIT_TYPE_FLOW_RATE_VOL, UNIT_TYPE_TEMPERATURE}}

    Private Function IsUnitInSystem(ByVal Unit As CUnitType) As Boolean
        Return ParameterData.UnitSystem = unitsystemEnum.unitsystemBoth OrElse Unit.System = unitsystemEnum.unitsystemBoth OrElse Unit.System = ParameterData.UnitSystem
    End Function

    ''' <summary>
    ''' Makes UnitSystem the program's unit system (with SIDefault, metric defaults when both are
    ''' used): every unit of it is shown, the others are not, and each family's preferred unit is
    ''' the system's default.
    ''' </summary>
    Friend Sub ResetUnitSystem(ByVal UnitSystem As unitsystemEnum, ByVal SIDefault As Boolean)
        ParameterData.UnitSystem = UnitSystem
        ParameterData.SIDefault = SIDefault
        Dim DefaultSystem As Integer = If(UnitSystem = unitsystemEnum.unitsystemBoth And SIDefault, unitsystemEnum.unitsystemMetric, UnitSystem)
        For Family As Integer = 0 To NumUnitsFamilies - 1
            With UnitFamily(Family)
                For i As Integer = 1 To .NumUnits
                    If .UnitType(i).Status <> DELETED_UNIT_STATUS Then .UnitType(i).Status = If(IsUnitInSystem(.UnitType(i)), NORMAL_UNIT_STATUS, DISABLED_UNIT_STATUS)
                Next
            End With
            ParameterData.PreferredUnits(Family) = GetDefaultUnits(Family, DefaultSystem)
        Next
    End Sub

    ''' <summary>
    ''' Shows the units of the unit system that the level lets through: all of them, or only the
    ''' common ones (each family's US and metric default and its preferred unit).
    ''' </summary>
    Friend Sub FilterUnits(ByVal Level As unitcommonlevelEnum)
        For Family As Integer = 0 To NumUnitsFamilies - 1
            With UnitFamily(Family)
                Dim Common As String() = {.DefaultUnits(unitsystemEnum.unitsystemEnglish), .DefaultUnits(unitsystemEnum.unitsystemMetric), ParameterData.PreferredUnits(Family)}
                For i As Integer = 1 To .NumUnits
                    If .UnitType(i).Status = DELETED_UNIT_STATUS Then Continue For
                    Dim Shown As Boolean = IsUnitInSystem(.UnitType(i)) AndAlso (Level = unitcommonlevelEnum.unitcommonlevelComplete OrElse Array.IndexOf(Common, .UnitType(i).Name) >= 0)
                    .UnitType(i).Status = If(Shown, NORMAL_UNIT_STATUS, DISABLED_UNIT_STATUS)
                Next
            End With
        Next
    End Sub

    ''' <summary>Also shows every unit of the unit system in the families of the industries listed.</summary>
    Friend Sub AddIndustryUnitTypes(ByVal Industries As List(Of Integer))
        For Each Industry As Integer In Industries
            If Industry < 0 Or Industry > IndustryFamilies.Length - 1 Then Continue For
            For Each Family As Integer In IndustryFamilies(Industry)
                With UnitFamily(Family)
                    For i As Integer = 1 To .NumUnits
                        If IsUnitInSystem(.UnitType(i)) Then EnableUnits(Family, i)
                    Next
                End With
            Next
        Next
    End Sub

    ''' <summary>Adds the family UnitTypeID (under Parent, or at the top) with the units it shows now.</summary>
    Friend Sub LoadUnitTypeIntoTreeview(ByVal Tree As TreeView, ByVal Parent As TreeNode, ByVal UnitTypeID As unittypeidENUM)
        With UnitFamily(UnitTypeID)
            Dim FamilyNode As TreeNode = If(Parent Is Nothing, Tree.Nodes, Parent.Nodes).Add(.FamilyName)
            For i As Integer = 1 To .NumUnits
                If .UnitType(i).Status = NORMAL_UNIT_STATUS Then FamilyNode.Nodes.Add(.UnitType(i).Name)
            Next
        End With
    End Sub

End Module
