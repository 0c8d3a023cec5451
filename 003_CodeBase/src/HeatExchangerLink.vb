''' <summary>
''' One thermal link: a heat exchanger of this model (number and "J&lt;number&gt; (&lt;name&gt;)")
''' linked to one of the second program's, under its link ID. Saved with the model as one data line.
''' </summary>
Friend Class HeatExchangerLink
    Friend LinkID As Integer
    Friend FathomJctTag As Integer
    Friend FathomJctName As String = ""
    Friend ArrowJctTag As Integer
    Friend ArrowJctName As String = ""

    ''' <summary>A link is valid when both of its heat exchangers are chosen.</summary>
    Friend Function isLinkValid() As Boolean
        Return FathomJctTag > 0 AndAlso ArrowJctTag > 0
    End Function

    Friend Function BuildData() As String
        Return String.Join(vbTab, LinkID, FathomJctTag, ArrowJctTag, FathomJctName, ArrowJctName)
    End Function

    ''' <summary>Reads a line that BuildData wrote (tab-separated, as names may hold commas).</summary>
    Friend Sub ParseData(ByVal DataString As String)
        Dim Fields() As String = DataString.TrimStart().Split(ControlChars.Tab)
        LinkID = CInt(Fields(0))
        FathomJctTag = CInt(Fields(1))
        ArrowJctTag = CInt(Fields(2))
        FathomJctName = Fields(3)
        ArrowJctName = Fields(4)
    End Sub

    Friend Sub CopyMeFrom(ByVal Other As HeatExchangerLink)
        ParseData(Other.BuildData())
    End Sub

    Friend Function IsEquivalentTo(ByVal Other As HeatExchangerLink) As Boolean
        Return BuildData() = Other.BuildData()
    End Function
End Class
