Friend Class SupportForm
    Private Function GetAftText() As String


        Dim Text As String
        Text = "Example Engineering Software Inc."
        Text = Text & vbCrLf
        Text = Text & vbCrLf & "Internet: www.vendor.example, sales@vendor.example, support@vendor.example"
        Text = Text & vbCrLf
        Text = Text & vbCrLf & "Mail: Example Engineering Software Inc."
        Text = Text & vbCrLf & "         100 Sample Street, Suite 1"
        Text = Text & vbCrLf & "         Springfield, ST 00000 USA"
        Text = Text & vbCrLf
        Text = Text & vbCrLf & "Phone: (555) 010-0100"
        Text = Text & vbCrLf & "Fax: (555) 010-0101"

        GetAftText = Text

    End Function
    Private Sub SupportForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim text As String = ""

        setfonts(Me)
        LBL_AFT.Text = GetAftText()
        text = IOFiles.Get_DistributorText()
        ' Len treats Nothing as zero length, so a missing or empty distributor text hides the
        ' whole international section.
        If Len(text) = 0 Then
            Me.LBL_International.Visible = False
            Me.PNL_Distributor.Visible = False
            ' BTN_Close is anchored to the bottom, so it moves up with the shortened form.
            Me.Height = Me.Height - 176
        Else
            ' Text that starts with a web address has its leading lines removed before display.
            If text.StartsWith("http://", StringComparison.Ordinal) Then
                Dim pos As Integer
                ' Get rid of the line 'http://www.contoso.com/numbers.htm'.
                pos = GetPosOfNthCharacter(text, vbCrLf, 3)
                ' Adding 2 steps past the two characters of vbCrLf.
                If pos > 0 Then pos = pos + 2
                If pos < Len(text) Then text = RightX(text, pos - 1)
            End If

            LBL_Distributor.Text = text
        End If

    End Sub
    Private Sub BTN_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Close.Click
        Me.Close()
    End Sub
End Class
