''' <summary>
''' Stand-in for the pipe-network program's find dialog (host program): it lists the model's
''' junctions and pipes, and the one picked is where a junction editor's Jump button goes.
''' </summary>
Friend Class FindFrm
    Inherits Form

    Public JumpToJctIndex As Integer
    Public JumpToPipeIndex As Integer
    Private WithEvents LST_Objects As New ListBox
    Private WithEvents BTN_OK As New Button
    Private ReadOnly BTN_Cancel As New Button
    ' A junction's index, or a pipe's index negated, for each line of the list.
    Private ReadOnly Targets As New List(Of Integer)

    ''' <summary>Fills the list with the junctions and pipes of the model; Owner's junction is the one selected.</summary>
    Public Sub ShowJump(ByVal Owner As Form)
        Text = "Jump To"
        ClientSize = New Size(300, 330)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        LST_Objects.SetBounds(8, 8, 284, 280)
        BTN_OK.SetBounds(136, 296, 75, 23)
        BTN_OK.Text = "OK"
        BTN_Cancel.SetBounds(217, 296, 75, 23)
        BTN_Cancel.Text = "Cancel"
        BTN_Cancel.DialogResult = DialogResult.Cancel
        CancelButton = BTN_Cancel
        Controls.AddRange(New Control() {LST_Objects, BTN_OK, BTN_Cancel})
        For I As Integer = 1 To MaxJctIndex
            If JctObj(I) Is Nothing Then Continue For
            LST_Objects.Items.Add(JctObj(I).NumberAndName(True, 1, False))
            Targets.Add(I)
        Next
        For I As Integer = 1 To MaxPipeIndex
            If PipeObj(I) Is Nothing Then Continue For
            LST_Objects.Items.Add("P" & CStr(PipeObj(I).Number) & " " & PipeObj(I).Name)
            Targets.Add(-I)
        Next
    End Sub

    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_OK.Click, LST_Objects.DoubleClick
        If LST_Objects.SelectedIndex < 0 Then Exit Sub
        Dim Target As Integer = Targets(LST_Objects.SelectedIndex)
        JumpToJctIndex = Math.Max(Target, 0)
        JumpToPipeIndex = Math.Max(-Target, 0)
        DialogResult = DialogResult.OK
    End Sub
End Class
