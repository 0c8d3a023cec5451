' Sets up the ordering-information window on load with shared fonts, a title built from the
' application name and an icon, and closes it from its button.
Option Strict On
Option Explicit On
Option Infer Off
Friend Class OrderForm
    Private Sub BTN_Close_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles BTN_Close.Click
        Me.Close()
    End Sub
    Private Sub OrderForm_Load( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
    Handles Me.Load

        Common.SetFonts(Me)

        ' The suffix's leading space separates it from the application name in the title.
        Me.Text = GlobalMod.AFTAppName & " Ordering Information"

        PIC_AppIcon.Image = My.Resources.TorneviaIcon_PNG

    End Sub
End Class
