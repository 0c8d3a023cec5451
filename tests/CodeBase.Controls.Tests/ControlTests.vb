Imports CodeBase

Public Class ControlTests
    ' The protected mouse handlers are reached the way the window reaches them.
    Private Class ProbeTrackBar
        Inherits RENVEVIATrackBar
        Sub Press(ByVal X As Integer)
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, X, 10, 0))
            OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, X, 10, 0))
        End Sub
    End Class

    Private Class ProbeSplitButton
        Inherits RENVEVIAButtonSplit
        Sub ClickAt(ByVal X As Integer)
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, X, 10, 0))
            OnClick(EventArgs.Empty)
        End Sub
    End Class

    <Fact>
    Public Sub TheTrackBarKeepsItsValueInRangeAndFollowsTheMouse()
        Using Bar As New ProbeTrackBar With {.Minimum = 1, .Maximum = 30, .Size = New Size(108, 21), .ThumbSize = 8}
            Dim Changes As Integer
            AddHandler Bar.ValueChanged, Sub() Changes += 1
            Bar.Value = 40
            Assert.Equal(30, Bar.Value)
            Bar.Value = 30
            Bar.Value = -5
            Assert.Equal(1, Bar.Value)
            Assert.Equal(2, Changes)
            Bar.Press(54)
            Assert.Equal(16, Bar.Value)
            Bar.Press(200)
            Assert.Equal(30, Bar.Value)
        End Using
    End Sub

    <Fact>
    Public Sub TheSplitButtonOpensItsMenuFromTheArrowAndClicksElsewhere()
        Using Owner As New Form, Button As New ProbeSplitButton With {.Size = New Size(100, 24)}, Menu As New ContextMenuStrip
            Menu.Items.Add("Clear")
            Owner.Controls.Add(Button)
            Owner.Show()
            Button.SplitMenuStrip = Menu
            Dim Clicks As Integer
            AddHandler Button.Click, Sub() Clicks += 1
            Button.ClickAt(95)
            Assert.True(Menu.Visible)
            Assert.Equal(0, Clicks)
            Menu.Close()
            Button.ClickAt(40)
            Assert.Equal(1, Clicks)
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
    Public Sub TheCheckedListDeletesItsSelectedAndCheckedItemsOnceBound()
        Using Owner As New Form, List As New RENVEVIACheckedListBox
            Owner.Controls.Add(List)
            Owner.Show()
            List.BindStart()
            List.RENVEVIAListAdd("psia", 1)
            List.RENVEVIAListAdd("bar", 2)
            List.RENVEVIAListAdd("kPa", 3)
            List.BindEnd()
            List.SelectedIndex = 1
            List.RENVEVIADeleteSelectedItems()
            List.RENVEVIAListAdd("MPa", 4)
            Assert.Equal({"psia", "kPa", "MPa"}, List.Items.Cast(Of RENVEVIAListItem).Select(Function(Item) Item.Name))
            List.RENVEVIAListSetCheckedItem(1, True)
            List.RENVEVIADeleteCheckedItems()
            List.RENVEVIAListAdd("bar", 2)
            Assert.Equal({"kPa", "MPa", "bar"}, List.Items.Cast(Of RENVEVIAListItem).Select(Function(Item) Item.Name))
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
