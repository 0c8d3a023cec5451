''' <summary>
''' Holds one unit's name, description, system, status, source and conversion data, starting visible
''' with a multiply factor of 1, an add term of 0 and AlternateUnit set to EMPTY_VALUE.
''' </summary>
Friend Class CUnitType
    Friend Name As String
    Friend Description As String
    Friend System As Integer
    Friend Status As Integer
    Friend Source As Integer
    Friend ConvertMultiply As Double
    Friend ConvertAdd As Double
    Friend UsesOffset As Boolean
    Friend IsAbsloute As Boolean
    Friend AlternateUnit As String
    Private mvarSavedStatus As Integer
    Friend Sub New()
        Me.Description = ""
        Me.Status = TUnitState.Visible
        Me.Source = Nothing
        Me.ConvertMultiply = 1
        Me.ConvertAdd = 0
        Me.UsesOffset = False
        Me.IsAbsloute = False
        Me.AlternateUnit = EMPTY_VALUE
    End Sub
End Class
