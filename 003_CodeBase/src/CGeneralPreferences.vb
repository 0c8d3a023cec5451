''' <summary>The user's general preferences (GeneralPref): table sizes and the NFPA report settings.</summary>
Friend Class CGeneralPreferences
    Public MaxDataPointsInTables As Integer = 100
    Public NFPAAccessMode As Integer
    Public NFPAAmbientPressure As Single
    Public NFPAAmbientPressureUnits As String = "None"
    Public NFPAHWValue As Single
End Class
