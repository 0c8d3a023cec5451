''' <summary>
''' A dialog for choosing entries in LST_Units: the Select All, Select None and Invert buttons call
''' ListSelect on that list with the codes -1, 0 and 1 respectively. OK and Cancel set the dialog
''' result and close the form, and Load applies SetFonts.
''' </summary>
Friend Class ApplyUnitsForm

    Private Sub ApplyUnitsForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        SetFonts(Me)

    End Sub
    Private Sub BTN_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click

        ' Setting DialogResult before Close lets a caller that opened the form with ShowDialog
        ' read which button ended it.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    Private Sub BTN_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectAll.Click

        ListSelect(-1, LST_Units, True)

    End Sub
    Private Sub BTN_SelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectNone.Click

        ListSelect(0, LST_Units, True)

    End Sub
    Private Sub BTN_SelectInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectInvert.Click

        ListSelect(1, LST_Units, True)

    End Sub


End Class
