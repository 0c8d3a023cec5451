''' <summary>
''' Keeps one family of units in a 1-based array sorted by upper-cased name, plus three default-unit
''' indexes (one per unit system 0 to 2) that point into that array. AddUnitType inserts by shifting
''' later entries up and records the slot it filled in mvarNewUnitTypeIndex, which CopyMeFrom reads
''' right after each add to fill the fields AddUnitType does not take. DeleteUnitType and
''' RemoveCustomUnits move entries down, so each insert or removal also shifts, resets or
''' re-resolves the default indexes to keep them on the same names. Slot 0 of the unit array is not
''' used, and a default index of 0 means no default is set.
''' </summary>
Friend Class CUnitFamily

    Friend FamilyName As String
    Friend FamilyStatus As Integer
    ''' <summary>
    ''' Count of units; valid entries are slots 1 to this value.
    ''' </summary>
    Private mvarNumUnits As Integer
    Friend BaseUnit As String
    ''' <summary>
    ''' A value of 0 means no default for that system, and DefaultUnits then falls back to unit 1.
    ''' </summary>
    Private mvarDefaultUnitIndex(2) As Integer
    ''' <summary>
    ''' Left unchanged when AddUnitType finds the name already present, so after a duplicate add it
    ''' still names the previous slot.
    ''' </summary>
    Private mvarNewUnitTypeIndex As Integer


    ''' <summary>
    ''' The existence check is an exact, case-sensitive match, so names that differ only in case are
    ''' both added.
    ''' </summary>
    Friend Sub AddUnitType(ByVal UnitName As String, ByVal UnitSystem As Integer, _
    Optional ByVal UnitStatus As Integer = TUnitState.Visible, _
    Optional ByVal UnitDescription As String = "", Optional ByVal UnitSource As Integer = Nothing)

        Dim I As Integer

        'does nothing if unit exists
        If EXE_Mode Then
            ' In EXE_Mode a runtime error moves on to the next statement instead of being raised.
            On Error Resume Next
        End If
        'first check to make sure that the unit does not already exist
        For I = 1 To mvarNumUnits
            If mvarUnitType(I).Name = UnitName Then
                Exit Sub
            End If
        Next I
        mvarNumUnits += 1
        ' Grows the array by one slot at the end; the shift loop below or the new unit fills it.
        ReDim Preserve mvarUnitType(mvarNumUnits)
        'add unit at mvarNewUnitTypeIndex
        mvarNewUnitTypeIndex = 1 'set default so if loop fails, we still get 1
        ' Walks down from the old last unit, moving each unit whose name sorts after the new one
        ' up a slot; e.g. with A, C, D and new name B, D moves to 4 and C to 3, then A <= B stops
        ' the loop and B goes into slot 2. A new name equal to an existing one goes after it.
        For I = mvarNumUnits - 1 To 1 Step -1
            If UCase(mvarUnitType(I).Name) <= UCase(UnitName) Then
                mvarNewUnitTypeIndex = I + 1
                Exit For
            Else
                mvarUnitType(I + 1) = mvarUnitType(I)
                mvarUnitType(I) = Nothing
            End If
        Next I
        mvarUnitType(mvarNewUnitTypeIndex) = New CUnitType
        mvarUnitType(mvarNewUnitTypeIndex).Name = UnitName
        mvarUnitType(mvarNewUnitTypeIndex).System = UnitSystem
        mvarUnitType(mvarNewUnitTypeIndex).Status = UnitStatus
        mvarUnitType(mvarNewUnitTypeIndex).Description = UnitDescription
        mvarUnitType(mvarNewUnitTypeIndex).Source = UnitSource
        'update Default index
        For I = 0 To 2
            ' Defaults at or above the insert slot moved up with their units; in the example a
            ' default of 2 (C) becomes 3.
            If mvarDefaultUnitIndex(I) >= mvarNewUnitTypeIndex Then
                mvarDefaultUnitIndex(I) += 1
            End If
        Next I

    End Sub

    ''' <summary>
    ''' The new units are rebuilt through AddUnitType, so they end up sorted by name whatever order
    ''' the other family holds them in.
    ''' </summary>
    Friend Sub CopyMeFrom(ByVal OtherUnitFamily As CUnitFamily)
        Dim I As Integer
        'Note: this procedure will wipe out all custom units
        If EXE_Mode Then
            On Error Resume Next
        End If
        For I = 1 To mvarNumUnits
            mvarUnitType(I) = Nothing
        Next I
        mvarNumUnits = 0
        With OtherUnitFamily
            Me.FamilyName = .FamilyName
            Me.FamilyStatus = .FamilyStatus
            For I = 1 To .NumUnits
                With .UnitType(I)
                    Me.AddUnitType(.Name, .System, .Status, .Description, .Source)
                    ' The slot is read right after each add because later adds can shift this unit
                    ' elsewhere.
                    mvarUnitType(mvarNewUnitTypeIndex).ConvertAdd = .ConvertAdd
                    mvarUnitType(mvarNewUnitTypeIndex).ConvertMultiply = .ConvertMultiply
                    mvarUnitType(mvarNewUnitTypeIndex).UsesOffset = .UsesOffset
                    mvarUnitType(mvarNewUnitTypeIndex).IsAbsloute = .IsAbsloute
                    mvarUnitType(mvarNewUnitTypeIndex).AlternateUnit = .AlternateUnit
                End With
            Next I
            Me.BaseUnit = .BaseUnit
            For I = 0 To 2
                ' Defaults are matched by name instead of copied as indexes; a name not found
                ' gives 0 (none set). This runs after all adds, so it replaces whatever shifting
                ' AddUnitType applied to the old defaults.
                Me.mvarDefaultUnitIndex(I) = Me.GetCustomIndex(.DefaultUnits(I))
            Next I
        End With
    End Sub

    ''' <summary>
    ''' Because it is the Default property, family(system) reads it. With no default set it returns
    ''' the first unit's name, and with no units EMPTY_VALUE.
    ''' </summary>
    Default Friend ReadOnly Property DefaultUnits(ByVal UnitSystem As Object) As String
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            If mvarDefaultUnitIndex(UnitSystem) > 0 Then
                Return mvarUnitType(mvarDefaultUnitIndex(UnitSystem)).Name
            ElseIf mvarNumUnits > 0 Then
                Return mvarUnitType(1).Name
            Else
                Return EMPTY_VALUE
            End If
        End Get
    End Property

    Friend Sub DeleteUnitType(ByVal UnitName As String)
        Dim I As Integer
        Dim DeleteIndex As Integer
        If EXE_Mode Then
            On Error Resume Next
        End If
        DeleteIndex = Me.GetCustomIndex(UnitName)
        ' GetCustomIndex gives 0 for an unknown name, and Nothing equals 0 for an Integer, so
        ' unknown names are ignored.
        If DeleteIndex = Nothing Then Exit Sub
        For I = DeleteIndex + 1 To mvarNumUnits
            mvarUnitType(I - 1) = mvarUnitType(I)
        Next I
        mvarUnitType(mvarNumUnits) = Nothing
        mvarNumUnits = mvarNumUnits - 1
        ReDim Preserve mvarUnitType(mvarNumUnits)
        'update Default index
        For I = 0 To 2
            ' A default on the deleted unit is cleared to 0 so DefaultUnits falls back to unit 1;
            ' defaults above it follow their units down, e.g. deleting 2 turns a default of 4 into
            ' 3.
            If mvarDefaultUnitIndex(I) = DeleteIndex Then
                mvarDefaultUnitIndex(I) = 0
            ElseIf mvarDefaultUnitIndex(I) > DeleteIndex Then
                mvarDefaultUnitIndex(I) -= 1
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Linear, case-sensitive search returning the 1-based slot, or 0 (Nothing) when absent.
    ''' </summary>
    Friend Function GetCustomIndex(ByVal UnitName As String) As Integer
        Dim I As Integer
        If EXE_Mode Then
            On Error Resume Next
        End If
        For I = 1 To mvarNumUnits
            If mvarUnitType(I).Name = UnitName Then
                Return I
            End If
        Next I
        Return Nothing
    End Function

    Friend ReadOnly Property NewUnitTypeIndex() As Integer
        Get
            Return mvarNewUnitTypeIndex
        End Get
    End Property

    Friend Sub RemoveCustomUnits()
        Dim Num As Integer
        Dim OldDefaults(2) As String
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' Default names are saved first because the stored indexes go stale once units move.
        OldDefaults(0) = Me.DefaultUnits(0)
        OldDefaults(1) = Me.DefaultUnits(1)
        OldDefaults(2) = Me.DefaultUnits(2)
        'delete custom units

        Num = 0
        ' One-pass compaction: Num counts user units seen so far and each other unit moves down by
        ' that count; e.g. with sources built-in, user, built-in, user, built-in, units 3 and 5
        ' move to 2 and 3 and Num ends at 2.
        For I As Integer = 1 To mvarNumUnits
            If mvarUnitType(I).Source = unitsourceEnum.unitsourceUser Then
                'if a custom unit then increase num
                Num += 1
            Else
                'if not a custom unit, then adjust all higher indexes
                If Num > 0 Then
                    mvarUnitType(I - Num) = mvarUnitType(I)
                End If
            End If
        Next I
        'reduce array length to exclude custom units
        If Num > 0 Then
            ' Clears the now-unused tail slots before the array is trimmed.
            For I As Integer = mvarNumUnits - Num + 1 To mvarNumUnits
                mvarUnitType(I) = Nothing
            Next I
            mvarNumUnits -= Num
            ReDim Preserve mvarUnitType(mvarNumUnits)
        End If
        'update defaults
        If Num > 0 Then
            ' Defaults are looked up again by their saved names; a name that no longer resolves (0
            ' or less) becomes unit 1, and if the family name itself is not found the indexes stay
            ' as they were.
            Dim UnitFamilyIndex As Integer = GetUnitFamilyFromName(FamilyName)
            If UnitFamilyIndex >= 0 Then
                Dim Index As Integer
                For I As Integer = 0 To 2
                    Index = Units.GetUnitIndex(UnitFamilyIndex, OldDefaults(I))
                    If Index <= 0 Then Index = 1
                    Me.mvarDefaultUnitIndex(I) = Index
                Next
            End If
        End If
        'reset ParameterData.PreferredUnits which might be custom from command-line input
        If Num > 0 Then
            Dim UnitFamilyIndex As Integer = GetUnitFamilyFromName(FamilyName)
            If UnitFamilyIndex >= 0 Then
                ' If this family's preferred unit in ParameterData no longer resolves, it is
                ' replaced by the default unit of the current unit system.
                Dim Index As Integer = Units.GetUnitIndex(UnitFamilyIndex, ParameterData.PreferredUnits(UnitFamilyIndex))
                If Index <= 0 Then
                    'force to default unit
                    ParameterData.PreferredUnits(UnitFamilyIndex) = mvarUnitType(mvarDefaultUnitIndex(ParameterData.UnitSystem)).Name
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A negative UnitSystem sets slot Abs(UnitSystem) and slot 0, e.g. -2 sets slots 2 and 0; an
    ''' unknown unit name leaves every default unchanged.
    ''' </summary>
    Friend Sub SetDefaultUnitType(ByVal DefaultUnit As String, ByVal UnitSystem As Integer)
        Dim I As Integer
        If EXE_Mode Then
            On Error Resume Next
        End If
        For I = 1 To mvarNumUnits
            If mvarUnitType(I).Name = DefaultUnit Then
                mvarDefaultUnitIndex(Math.Abs(UnitSystem)) = I
                If UnitSystem < 0 Then mvarDefaultUnitIndex(0) = I
                Exit For
            End If
        Next I
    End Sub
    ''' <summary>
    ''' Out-of-range indexes read as Nothing and writes to them are ignored.
    ''' </summary>
    Friend Property UnitType(ByVal Index As Integer) As CUnitType
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index > 0 And Index <= mvarNumUnits Then
                Return mvarUnitType(Index)
            End If
        End Get
        Set(ByVal vdata As CUnitType)
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index > 0 And Index <= mvarNumUnits Then
                mvarUnitType(Index) = Nothing
                mvarUnitType(Index) = vdata
            End If
        End Set
    End Property
    Friend ReadOnly Property NumUnits() As Integer
        Get
            Return mvarNumUnits
        End Get
    End Property
    Private mvarUnitType() As CUnitType


    Friend Sub New()
        Dim I As Integer
        Me.FamilyStatus = 0
        Me.mvarNumUnits = 0
        Me.mvarNewUnitTypeIndex = 0
        For I = 0 To 2
            Me.mvarDefaultUnitIndex(I) = 0
        Next I
    End Sub
End Class
