Imports CodeBase

Public Class ControlTests
    <Fact>
    Public Sub TheTrackBarKeepsItsValueInRangeAndReportsEachChange()
        Using Bar As New RENVEVIATrackBar With {.Minimum = 1, .Maximum = 30, .Size = New Size(108, 21), .ThumbSize = 8}
            Dim Changes As Integer
            AddHandler Bar.ValueChanged, Sub() Changes += 1
            Bar.Value = 40
            Assert.Equal(30, Bar.Value)
            Bar.Value = 30
            Bar.Value = -5
            Assert.Equal(1, Bar.Value)
            Assert.Equal(2, Changes)
            Assert.Equal(1, Bar.ValueAt(0))
            Assert.Equal(30, Bar.ValueAt(104))
        End Using
    End Sub

    <Fact>
    Public Sub TheSplitButtonOpensItsMenuOnlyFromTheArrow()
        Using Button As New RENVEVIAButtonSplit With {.Size = New Size(100, 24)}, Menu As New ContextMenuStrip
            Assert.False(Button.IsOnSplit(95))
            Button.SplitMenuStrip = Menu
            Assert.True(Button.IsOnSplit(95))
            Assert.False(Button.IsOnSplit(40))
        End Using
    End Sub

    <Fact>
    Public Sub TheCheckedGroupBoxEnablesItsControlsOnlyWhileChecked()
        Using Group As New RENVEVIACheckedGroupBox
            Dim Inner As New TextBox
            Group.Controls.Add(Inner)
            Group.AFTCheckAndInitialize = False
            Assert.False(Inner.Enabled)
            Group.AFTCheckBox.Checked = True
            Assert.True(Inner.Enabled)
            Assert.True(Group.AFTCheckBox.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ExpandAllPanelsOpensTheFoldedPanelsOfAContainer()
        Using Container As New Panel
            Dim Outer As New RENVEVIAPanelXpand With {.Height = 120}
            Dim Inner As New RENVEVIAPanelXpand With {.Height = 80}
            Outer.Controls.Add(Inner)
            Container.Controls.Add(Outer)
            Inner.Expanded = False
            Outer.Expanded = False
            Assert.True(Outer.Height < 120)
            RENVEVIAPanelXpand.ExpandAllPanels(Container, False)
            Assert.Equal(120, Outer.Height)
            Assert.False(Inner.Expanded)
            RENVEVIAPanelXpand.ExpandAllPanels(Container, True)
            Assert.Equal(80, Inner.Height)
        End Using
    End Sub
End Class
