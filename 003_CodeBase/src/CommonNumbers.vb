''' <summary>The kinds of number that a value check (ValueOK) accepts.</summary>
Friend Module CommonNumbers

    Friend Enum ValidationDataType
        [Integer]
        Float
    End Enum

End Module
