Imports CodeBase

Public Class TabTests
    <Fact>
    Public Sub TheTabControlShowsOnlyTheSelectedPageAndReportsTheChange()
        Using Tabs As New RENVEVIATab
            Dim First As New RENVEVIATabPage With {.Text = "Fluid"}
            Dim Second As New RENVEVIATabPage With {.Text = "Slurry"}
            Tabs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {First, Second})
            Dim Changes As Integer
            AddHandler Tabs.SelectedPageChanged, Sub() Changes += 1
            Assert.True(First.IsSelected)
            Tabs.SelectedTab = Second
            Assert.True(Second.IsSelected)
            Assert.False(First.IsSelected)
            Assert.True(Second.Visible)
            Assert.False(First.Visible)
            Assert.Equal(1, Tabs.SelectedIndex)
            Assert.Equal(1, Changes)
        End Using
    End Sub

    <Fact>
    Public Sub HidingTheSelectedPagesTabSelectsTheFirstShownPage()
        Using Tabs As New RENVEVIATab
            Dim First As New RENVEVIATabPage
            Dim Second As New RENVEVIATabPage
            Dim Third As New RENVEVIATabPage
            Tabs.Controls.Add(First)
            Tabs.Controls.Add(Second)
            Tabs.Controls.Add(Third)
            First.TabVisible = False
            Tabs.SelectedTab = Third
            Third.TabVisible = False
            Assert.True(Second.IsSelected)
        End Using
    End Sub
End Class
