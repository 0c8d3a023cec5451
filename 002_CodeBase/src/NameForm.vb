''' <summary>
''' Asks for a name, e.g. the text to search the fluid list for. OK and Cancel close it with that
''' result; the caller reads TXT_Name.
''' </summary>
Friend Class NameForm

    Private Sub NameForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        SetFonts(Me)
    End Sub

End Class
