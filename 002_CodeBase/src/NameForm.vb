''' <summary>
''' Asks for a name, e.g. the text to search the fluid list for. OK and Cancel close it with that
''' result; the caller reads TXT_Name.
''' </summary>
Friend Class NameForm

    ''' <summary>Characters a name may not hold; OK refuses a name with any of them.</summary>
    Friend CharsNotAllowed As String = ""

    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_OK.Click
        If CharsNotAllowed <> "" AndAlso TXT_Name.Text.IndexOfAny(CharsNotAllowed.ToCharArray()) >= 0 Then
            MsgBox("A name may not contain any of these characters: " & CharsNotAllowed, MsgBoxStyle.Exclamation)
            DialogResult = DialogResult.None
        End If
    End Sub

    Private Sub NameForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        SetFonts(Me)
    End Sub

End Class
