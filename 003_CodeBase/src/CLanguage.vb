''' <summary>
''' The program's language (LanguageObj): GetLangString gives the text of a phrase in the output
''' language. With no language file loaded, that is the English text it is given.
''' </summary>
Friend Class CLanguage

    Public OutputLanguage As Integer
    Public UserFileName As String = ""
    Private mvarPhrases As New Dictionary(Of String, String)

    ''' <summary>
    ''' The phrase in the output language (the English one when it has no translation), each
    ''' "xxxx" in it replaced in turn by the next non-empty Values entry.
    ''' </summary>
    Public Function GetLangString(ByVal Group As LangGroupEnum, ByVal EnglishText As String, ParamArray Values() As String) As String
        Dim Text As String = Nothing
        If Not mvarPhrases.TryGetValue(CInt(Group) & "|" & EnglishText, Text) Then Text = EnglishText
        For Each Value As String In Values
            If String.IsNullOrEmpty(Value) Then Continue For
            Dim At As Integer = Text.IndexOf("xxxx", StringComparison.Ordinal)
            If At < 0 Then Exit For
            Text = Text.Substring(0, At) & Value & Text.Substring(At + 4)
        Next
        Return Text
    End Function

End Class
