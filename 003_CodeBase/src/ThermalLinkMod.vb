''' <summary>
''' What the thermal link reads from the API replies and shows: heat-exchanger thermal models and
''' overall-U modes (a reply gives the name or the code), elapsed time, averages, numbers, and the
''' check of the relative heat-rate tolerance.
''' </summary>
Friend Module ThermalLinkMod

    ''' <summary>Heat-exchanger thermal models: codes 1 to 6 take secondary fluid data.</summary>
    Friend Enum HexEnum As Integer
        HexHeatInConstant = 7
    End Enum

    Friend Class HeatExchanger
        Friend Enum OverallUMode As Integer
            Constant = 0
            VaryWithFlow = 1
            Estimated = 2
        End Enum
    End Class

    Friend Function HeatExchTypeEnumFromName(ByVal Name As String) As HexEnum
        Return CType(CodeFromName(GetType(HexEnum), Name), HexEnum)
    End Function

    Friend Function UCalculationModeEnumFromName(ByVal Name As String) As HeatExchanger.OverallUMode
        Return CType(CodeFromName(GetType(HeatExchanger.OverallUMode), Name), HeatExchanger.OverallUMode)
    End Function

    ''' <summary>The code of a reply value: an integer, or a member name of EnumType (an unknown name throws).</summary>
    Private Function CodeFromName(ByVal EnumType As Type, ByVal Name As String) As Integer
        Dim Code As Integer
        If Integer.TryParse(Name.Trim(), Code) Then Return Code
        Return CInt([Enum].Parse(EnumType, Name.Trim(), True))
    End Function

    ''' <summary>Elapsed seconds as h:mm:ss.</summary>
    Friend Function TimeDisplay(ByVal Seconds As Single) As String
        Return TimeSpan.FromSeconds(Math.Floor(Seconds)).ToString("h\:mm\:ss")
    End Function

    Friend Function Avg_D(ByVal Value1 As Double, ByVal Value2 As Double) As Double
        Return (Value1 + Value2) / 2
    End Function

    ''' <summary>Value with Decimals decimal places.</summary>
    Friend Function FormatNum(ByVal Value As Double, ByVal Decimals As Integer, ByVal Style As Integer) As String
        Return Value.ToString("F" & Decimals, Globalization.CultureInfo.CurrentCulture)
    End Function

    ''' <summary>A Boolean as the model file writes it (read back by CBoolean).</summary>
    Friend Function CBooleanWrite(ByVal Value As Boolean) As String
        Return If(Value, "True", "False")
    End Function

    ''' <summary>Whether Value is a number (of DataType: the link checks floats) above Min (at or above when MinInclusive) and below Max (at or below when MaxInclusive).</summary>
    Friend Function ValueOK(ByVal Value As String, ByVal Min As String, ByVal MinInclusive As Boolean, ByVal Max As String,
                            ByVal MaxInclusive As Boolean, ByVal DataType As Integer) As Boolean
        Dim Number As Double
        If Not Double.TryParse(Value, Number) Then Return False
        Dim Low As Double = CDbl(Min), High As Double = CDbl(Max)
        Return If(MinInclusive, Number >= Low, Number > Low) AndAlso If(MaxInclusive, Number <= High, Number < High)
    End Function

End Module
