' Lets the user pick a general group for NFPA output. Load fills the list with general group
' names, preselects the stored NFPA group name if one is set, and leaves OK disabled. OK, or a
' double-click on a selected row, builds the chosen group's NFPA flow pipe list and stops if group
' errors exist; otherwise it saves the group name and closes with an OK result.
Option Strict OFF
Option Explicit ON

Partial Friend Class NFPAGroupSelectForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        CommonControls.InitListControls(Me)
    End Sub

    Private Sub NFPAGroupSelectForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Common.SetFonts(Me)
        CommonControls.SetFormStyles(Me, 0)
        COMPDATA.WkspGroups.FillGroupNameList(AFTLST_NFPAGroupSelect, 0, CGroup.grouptypeEnum.grouptypeGeneral)

        If Not Common.EmptyString(COMPDATA.OutputData.NFPAGroupName) Then
            AFTLST_NFPAGroupSelect.AFTListSetSelectedItem(COMPDATA.OutputData.NFPAGroupName, False)
        End If
        ' OK starts disabled; the SelectedIndexChanged handler enables it once a row is selected.
        BTN_Ok.Enabled = False
    End Sub

    Private Sub AFTLST_NFPAGroupSelect_DoubleClick(sender As Object, e As EventArgs) Handles AFTLST_NFPAGroupSelect.DoubleClick

        If AFTLST_NFPAGroupSelect.SelectedItems.Count > 0 Then
            BTN_Ok_Click(sender, e)
        End If
    End Sub

    Private Sub AFTLST_NFPAGroupSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles AFTLST_NFPAGroupSelect.SelectedIndexChanged

        If AFTLST_NFPAGroupSelect.SelectedItems.Count > 0 Then
            BTN_Ok.Enabled = True
        Else
            BTN_Ok.Enabled = False
        End If
    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click

        'return Cancel dialog result
        Me.Close()
    End Sub

    Private Sub BTN_Ok_Click(sender As Object, e As EventArgs) Handles BTN_Ok.Click
        Dim GroupErr() As Integer
        Dim NumPipes As Integer
        Dim GroupNum As Integer

        'check for group errors and warnings and redisplay after making selection
        GroupNum = AFTLST_NFPAGroupSelect.SelectedIndex + 1

        'build pipe flow list so speed calcs will be displayed
        NumPipes = 0
        ' The list index is zero-based while WkspGroups is read from one, so the first row (index
        ' 0) builds group 1's pipe list.
        COMPDATA.WkspGroups(GroupNum).BuildNFPAFlowPipeList(COMPDATA.WkspGroups(GroupNum).NumPipes, GroupErr, NumPipes)
        ' If there are errors, the dialog stays open and the stored NFPA group name is unchanged.
        If GroupErrorsExist(GroupNum) Then
            Exit Sub
        End If

        'Set the NFPA Group
        COMPDATA.OutputData.NFPAGroupName = COMPDATA.WkspGroups(GroupNum).GroupName
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

End Class
