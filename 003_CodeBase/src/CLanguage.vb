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

    ''' <summary>The language files of the output languages 1 to 7 (languageNames), beside the program.</summary>
    Private Shared ReadOnly LanguageFiles As String() = {"", "FRENCH.XML", "SPANISH LATIN.XML", "GERMAN.XML", "ITALIAN.XML", "PORTUGUESE.XML", "CHINESE.XML", "SPANISH IBERIAN.XML"}

    ''' <summary>
    ''' Loads the phrases of OutputLanguage from its language file (UserFileName for a user language):
    ''' each Phrase element's text is the translation of its English attribute in its Group. English,
    ''' or a language whose file is missing, has no phrases.
    ''' </summary>
    Public Sub UpdateLanguage(ByVal UpdateMenus As Boolean, ByVal QuietMode As Boolean)
        mvarPhrases.Clear()
        Dim FileName As String = LanguageFile()
        If FileName = "" OrElse Not Common.FileExists(FileName) Then Exit Sub
        For Each Phrase As XElement In XDocument.Load(FileName).Root.Elements("Phrase")
            mvarPhrases(CStr(Phrase.Attribute("Group")) & "|" & CStr(Phrase.Attribute("English"))) = Phrase.Value
        Next
    End Sub

    Private Function LanguageFile() As String
        If OutputLanguage = languageNames.UserDefined Then Return If(UserFileName = "", "", Common.BuildFilePath(UserFileName, APP_DIR, 0))
        If OutputLanguage < 1 Or OutputLanguage >= LanguageFiles.Length Then Return ""
        Return Common.BuildFilePath(LanguageFiles(OutputLanguage), APP_DIR, 0)
    End Function

    ''' <summary>The name of the user's language: its file's Name attribute, or the file's name.</summary>
    Public Function GetUserLanguage() As String
        Dim Name As String = CStr(XDocument.Load(Common.BuildFilePath(UserFileName, APP_DIR, 0)).Root.Attribute("Name"))
        Return If(String.IsNullOrEmpty(Name), IO.Path.GetFileNameWithoutExtension(UserFileName), Name)
    End Function

    ''' <summary>Tells the user that windows already open keep their text until they are opened again.</summary>
    Public Sub GiveUpdateMessage()
        ShowMessage(GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "The language has been changed. Windows that are open keep their text until they are opened again."), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
