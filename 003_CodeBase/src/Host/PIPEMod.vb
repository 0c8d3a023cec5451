''' <summary>
''' Stand-in for the pipe-network program's pipe and event module (host program, not part of this
''' code base): the table of transient event parameters lives there. Here each event parameter is
''' a junction event, named by its number; operators and valve states get plain texts.
''' </summary>
Module PIPEMod

    ''' <summary>The kind of location event parameter Param is measured at.</summary>
    Friend Function EventParameterType(ByVal Param As Integer) As EventEnum
        Return If(Param < 0, EventEnum.EventTypeNone, EventEnum.EventTypeJct)
    End Function

    Friend Function GetEventText(ByVal Param As Integer, ByVal Abbreviated As Boolean) As String
        Return If(Param < 0, "None", "Event Parameter " & CStr(Param))
    End Function

    Friend Function GetOperatorText(ByVal Operation As Integer) As String
        Return If(Operation = 0, "<", ">")
    End Function

    Friend Function GetValveStateText(ByVal State As Integer, ByVal IsCheckValve As Boolean) As String
        Return If(State = 0, "Closes", "Opens")
    End Function

    ''' <summary>One line for each of the two events: parameter, criterion and location.</summary>
    Friend Sub GenerateTransientEventStrings(ByVal Param() As Integer, ByVal Operation() As Integer, ByVal Value() As Single, ByVal ValueUnits() As String, ByVal FirstLocation() As Integer, ByVal FirstObject() As Integer, ByVal SecondLocation() As Integer, ByVal SecondObject() As Integer, ByRef FirstEvent As String, ByRef SecondEvent As String)
        FirstEvent = EventString(Param(0), Operation(0), Value(0), ValueUnits(0), FirstObject(0))
        SecondEvent = EventString(Param(1), Operation(1), Value(1), ValueUnits(1), FirstObject(1))
    End Sub

    Private Function EventString(ByVal Param As Integer, ByVal Operation As Integer, ByVal Value As Single, ByVal Units As String, ByVal AtObject As Integer) As String
        If Param < 0 Then Return "None"
        Return GetEventText(Param, False) & " " & GetOperatorText(Operation) & " " & CStr(Value) & " " & Units & " at J" & CStr(AtObject)
    End Function

End Module
