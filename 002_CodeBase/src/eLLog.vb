' Shows a text value, set through DisplayText, in txtData when the form loads; one button closes
' the form and the other copies the stored text to the clipboard.
Partial Public Class eLLog
    ''' <summary>
    ''' The text box is filled only here, so DisplayText must be set before the form loads.
    ''' </summary>
    Sub ShowData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txtData.Text = mData
    End Sub

    Protected mData As String
    Public Property DisplayText() As String
        Get
            Return mData
        End Get
        Set(ByVal value As String)
            mData = value
        End Set
    End Property
    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Copies the stored value, not what the text box holds.
        My.Computer.Clipboard.SetText(mData)
        MsgBox("All text copied to clipboard.")
    End Sub
End Class
