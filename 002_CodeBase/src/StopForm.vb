Friend Class StopForm

    Private Sub StopForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFonts(Me) 'set the fonts in the form
    End Sub
End Class
