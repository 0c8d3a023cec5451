''' <summary>
''' The information window's question modes wait for the user's answer and return it.
''' </summary>
Public Class InfoFormTests

    ' Clicks the named button of the shown question, as the user answers it.
    Private Shared Function Answer(ByVal ButtonName As String) As Timer
        Answer = New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    For Each Info As InfoForm In Application.OpenForms.OfType(Of InfoForm).Where(Function(f) f.Visible).ToList()
                                        CType(Info.Controls.Find(ButtonName, True).Single(), Button).PerformClick()
                                    Next
                                End Sub
        Answer.Start()
    End Function

    <Fact>
    Public Sub QuestionsReturnTheUsersAnswer()
        Using Question As New InfoForm, Click As Timer = Answer("BTN_OK")
            Question.ShowOKCancelWithArray({"Continue?"}, 1)
            Assert.Equal(DialogResult.OK, Question.DialogResult)
        End Using
        Using Question As New InfoForm, Click As Timer = Answer("BTN_No")
            Question.ShowYesNoCancelWithArray({"Save the changes?"}, 1)
            Assert.Equal(DialogResult.No, Question.DialogResult)
        End Using
    End Sub

End Class
