Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Units

    ''' <summary>
    ''' Units of an inverse time, as a reduced velocity (8V/D) is given in. No unit family of this
    ''' program holds them (like UnitFamilies.SpringConstant): GetUnitFamilyIndexFromUnitName
    ''' answers UNIT_TYPE_TIME_INVERSE for them.
    ''' </summary>
    Friend ReadOnly TimeInverseUnits() As String = {"1/sec", "1/min", "1/hr"}
    Friend Const UNIT_TYPE_TIME_INVERSE As Integer = -4

    Friend Sub Load_Time_Inverse_Units(Combo As AFTComboBox)
        With Combo
            .BindStart()
            For Index As Integer = 0 To TimeInverseUnits.Length - 1
                .AFTListAdd(TimeInverseUnits(Index), Index)
            Next
            .BindEnd()
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>The factor that turns a value in Units into 1/sec, e.g. 60 1/min is 1 1/sec.</summary>
    Friend Function Convert_To_inverseseconds(ByVal Units As String) As Double
        Select Case Trim(Units)
            Case "1/min" : Return 1 / MIN_TO_SEC
            Case "1/hr" : Return 1 / HR_TO_SEC
            Case Else : Return 1
        End Select
    End Function

    Friend Function Convert_From_inverseseconds(ByVal Units As String) As Double
        Return 1 / Convert_To_inverseseconds(Units)
    End Function

End Module
