''' <summary>
''' Stand-in for the pipe-network program's scenario selection window (host program): lists the
''' model's scenarios (ScenarioMgr) with check boxes; OK selects the checked ones.
''' </summary>
Friend Class SelectScenarioForm
    Inherits System.Windows.Forms.Form

    Private ReadOnly LST_Scenarios As New CheckedListBox With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Select Scenarios"
        Dim OK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Controls.Add(LST_Scenarios)
        Controls.Add(OK)
        AcceptButton = OK
        For i As Integer = 1 To ScenarioMgr.NumScenarios
            LST_Scenarios.Items.Add(ScenarioMgr.Scenario(i).FullPath)
        Next
        AddHandler OK.Click, Sub()
                                 For Each Index As Integer In LST_Scenarios.CheckedIndices
                                     ScenarioMgr.SelectScenario(Index + 1)
                                 Next
                             End Sub
    End Sub

End Class
