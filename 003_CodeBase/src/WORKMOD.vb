''' <summary>
''' The pipe-network program's workspace module: objects found by their tag (number), and what
''' the workspace says about sizing, heat transfer and cost output. This code base holds no sizing
''' module and no solver, so sizing is never in use and no output values are kept.
''' </summary>
Module WORKMOD

    ''' <summary>Index in JctObj of the junction numbered Tag, or 0.</summary>
    Friend Function JctIndexFromTag(ByVal Tag As Integer) As Integer
        If JctObj Is Nothing Then Return 0
        For i As Integer = 1 To JctObj.GetUpperBound(0)
            If JctObj(i) IsNot Nothing AndAlso JctObj(i).Number = Tag Then Return i
        Next
        Return 0
    End Function

    ''' <summary>Index in PipeObj of the pipe numbered Tag, or 0.</summary>
    Friend Function PipeIndexFromTag(ByVal Tag As Integer) As Integer
        If PipeObj Is Nothing Then Return 0
        For i As Integer = 1 To PipeObj.GetUpperBound(0)
            If PipeObj(i) IsNot Nothing AndAlso PipeObj(i).Number = Tag Then Return i
        Next
        Return 0
    End Function

    Friend Function IsHeatTransferModeled() As Boolean
        Return SystemData.HeatXferAvailable <> 0
    End Function

    Friend Function ShowFullCostInfo() As Boolean
        Return FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost
    End Function

    Friend Function IsAutomatedSizingUsedAny() As Boolean
        Return False
    End Function

    ''' <summary>Output value OutputID of the junctions; with no solver output they stay 0.</summary>
    Friend Sub GetJctOutputVars(ByRef Values() As Double, ByVal OutputID As Integer, ByVal Units As String, ByVal JctIndex As Integer, ByVal Steady As Boolean, ByVal TimeIndex As Integer, ByVal Transient As Boolean, ByVal Version As Integer)
    End Sub

    ''' <summary>The value to 4 significant digits, as the dialogs and messages show numbers.</summary>
    Friend Function FormatStandard(ByVal Value As Double, ByVal Unused As Boolean) As String
        Return Value.ToString("G4", Globalization.CultureInfo.CurrentCulture)
    End Function

    ''' <summary>True when the smaller of two numbers of the same sign is at least Criteria of the larger (both 0 counts as near).</summary>
    Friend Function NearRealNumbers(ByVal Number1 As Double, ByVal Number2 As Double, Optional ByVal Criteria As Double = 0.99999) As Boolean
        If Number1 = Number2 Then Return True
        If Math.Sign(Number1) <> Math.Sign(Number2) Then Return False
        Return Math.Min(Math.Abs(Number1), Math.Abs(Number2)) / Math.Max(Math.Abs(Number1), Math.Abs(Number2)) >= Criteria
    End Function

    ''' <summary>Applies a change request to a value: ChangeCode chngcodeSet sets it to NewValue.</summary>
    Friend Sub ChangeSingleValue(ByVal ChangeCode As ChangeCodeEnum, ByVal NewValue As Single, ByRef Value As Single, ByRef Result As ChangeObjErrorEnum)
        Value = NewValue
        Result = ChangeObjErrorEnum.chngerrNone
    End Sub

    Friend Sub ChangeIntegerValue(ByVal ChangeCode As ChangeCodeEnum, ByVal NewValue As Integer, ByRef Value As Integer, ByRef Result As ChangeObjErrorEnum)
        Value = NewValue
        Result = ChangeObjErrorEnum.chngerrNone
    End Sub

End Module
