' The start-up dialog's file and help calls.
Partial Module Dialog

    ''' <summary>The host's open dialog for a model, titled Title; on OK FileName is the file chosen and FileTitle its name.</summary>
    Friend Function BrowseToFile(ByVal Title As String, ByRef FileName As String, ByRef FileTitle As String) As DialogResult
        BrowseToFile = DisplayOpenFileDialog(Title, "All Files (*.*)|*.*", "", "", Nothing, Nothing)
        If BrowseToFile = DialogResult.OK Then
            FileName = FORMMDI.CMDialogOpen.FileName
            FileTitle = IO.Path.GetFileName(FileName)
        End If
    End Function

    ''' <summary>Opens the examples' help file of the unit system (US or metric) at the topic with HelpContextID.</summary>
    Friend Sub Get_ExamplesHelp(ByVal UnitSystem As Integer, ByVal HelpContextID As Integer)
        Dim HelpFile As String = BuildFilePath(If(UnitSystem = Units.unitsystemEnum.unitsystemMetric, "Examples_SI.chm", "Examples_English.chm"), APP_DIR, 0)
        If IO.File.Exists(HelpFile) Then Help.ShowHelp(Nothing, HelpFile, HelpNavigator.TopicId, CStr(HelpContextID))
    End Sub

End Module
