''' <summary>Common helpers of the pump data exchange and thermal link dialogs (003).</summary>
Partial Module Common

    ''' <summary>Value as text with SigFigs significant figures (Min and Max bound the range the caller shows).</summary>
    Friend Function FormattedNumber(ByVal Value As Double, ByVal Min As Double, ByVal Max As Double, ByVal SigFigs As Integer) As String
        If Value = 0 Then Return "0"
        Dim Decimals As Integer = Math.Max(0, SigFigs - 1 - CInt(Math.Floor(Math.Log10(Math.Abs(Value)))))
        Return Math.Round(Value, Math.Min(Decimals, 15)).ToString("0.###############")
    End Function

    ''' <summary>Whether the English units are the default (unit system 0 both or 1 English; 2 is metric).</summary>
    Friend Function IsEnglishDefaultUnits() As Boolean
        Return ParameterData.UnitSystem <> unitsystemEnum.unitsystemMetric
    End Function

    ''' <summary>Notes in the trace log that the calling routine met an unexpected state.</summary>
    Friend Sub WriteLog()
        Trace.WriteLine(Now.ToString("s") & " " & New StackTrace().GetFrame(1).GetMethod().Name)
    End Sub

    ''' <summary>Opens Path (a program, document or web address) with Args as the shell would; waits when Wait. False, noted in the trace log, when it cannot start.</summary>
    Friend Function LaunchApp(ByVal Path As String, ByVal WindowStyle As Integer, ByVal Wait As Boolean, ByVal Args As String) As Boolean
        Try
            Dim Launched As Process = Process.Start(New ProcessStartInfo(Path, Args) With {.UseShellExecute = True, .WindowStyle = CType(WindowStyle, ProcessWindowStyle)})
            If Wait AndAlso Launched IsNot Nothing Then Launched.WaitForExit()
            Return True
        Catch ex As Exception
            Trace.WriteLine("LaunchApp " & Path & ": " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>Shows or hides the form's control box (and with it the close button).</summary>
    Friend Sub AddOrRemoveControlBox(ByVal Frm As Form, ByVal Show As Boolean)
        Frm.ControlBox = Show
    End Sub

    ''' <summary>The folder of Path1; with DropDrive its drive is dropped as in GetDir(Path1).</summary>
    Public Function GetDir(ByVal Path1 As String, ByVal DropDrive As Boolean) As String
        If DropDrive Then Return GetDir(Path1)
        Return IO.Path.GetDirectoryName(Path1)
    End Function

    ''' <summary>The list index of ComboBox_Text in Combo (see the two-argument form).</summary>
    Public Function Find_ComboBox_ListIndex(Combo As ComboBox, ComboBox_Text As String, ByVal Flag1 As Boolean, ByVal Flag2 As Boolean) As Integer
        Return Find_ComboBox_ListIndex(Combo, ComboBox_Text)
    End Function

End Module

Partial Module Common

    ''' <summary>The host's save dialog (FORMMDI.CMDialogSave) with this title, filter and initial name.</summary>
    Friend Function DisplaySaveFileDialog(ByVal Title As String, ByVal Filter As String, ByVal DefaultExt As String, ByVal InitName As String, ByVal Owner As IWin32Window, ByVal HelpTopic As Object, ByVal OverwritePrompt As Boolean) As DialogResult
        With FORMMDI.CMDialogSave
            .Title = Title : .Filter = Filter : .DefaultExt = DefaultExt : .FileName = InitName : .OverwritePrompt = OverwritePrompt
            Return AnswerFileDialog(FORMMDI.CMDialogSave, Owner)
        End With
    End Function

    ''' <summary>The host's open dialog (FORMMDI.CMDialogOpen) with this title, filter and initial name.</summary>
    Friend Function DisplayOpenFileDialog(ByVal Title As String, ByVal Filter As String, ByVal DefaultExt As String, ByVal InitName As String, ByVal Owner As IWin32Window, ByVal HelpTopic As Object) As DialogResult
        With FORMMDI.CMDialogOpen
            .Title = Title : .Filter = Filter : .DefaultExt = DefaultExt : .FileName = InitName
            Return AnswerFileDialog(FORMMDI.CMDialogOpen, Owner)
        End With
    End Function

    ''' <summary>Shows the host's file dialog, or takes the host's FileDialogAnswer as the user's choice when one is set.</summary>
    Private Function AnswerFileDialog(ByVal Dialog As FileDialog, ByVal Owner As IWin32Window) As DialogResult
        If FORMMDI.FileDialogAnswer Is Nothing Then Return Dialog.ShowDialog(Owner)
        Dialog.FileName = FORMMDI.FileDialogAnswer
        FORMMDI.FileDialogAnswer = Nothing
        Return DialogResult.OK
    End Function

End Module
