<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupManagerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LBL_Groups = New System.Windows.Forms.Label()
        Me.LST_Groups = New CodeBase.AFTListBox()
        Me.LBL_Members = New System.Windows.Forms.Label()
        Me.LST_Members = New System.Windows.Forms.ListBox()
        Me.BTN_CreateGroup = New System.Windows.Forms.Button()
        Me.BTN_RenameGroup = New System.Windows.Forms.Button()
        Me.BTN_DeleteGroup = New System.Windows.Forms.Button()
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LBL_Groups
        '
        Me.LBL_Groups.Location = New System.Drawing.Point(12, 9)
        Me.LBL_Groups.Name = "LBL_Groups"
        Me.LBL_Groups.Size = New System.Drawing.Size(180, 16)
        Me.LBL_Groups.Text = "Groups"
        '
        'LST_Groups
        '
        Me.LST_Groups.IntegralHeight = False
        Me.LST_Groups.Location = New System.Drawing.Point(12, 28)
        Me.LST_Groups.Name = "LST_Groups"
        Me.LST_Groups.Size = New System.Drawing.Size(180, 220)
        Me.LST_Groups.TabIndex = 0
        '
        'LBL_Members
        '
        Me.LBL_Members.Location = New System.Drawing.Point(204, 9)
        Me.LBL_Members.Name = "LBL_Members"
        Me.LBL_Members.Size = New System.Drawing.Size(180, 16)
        Me.LBL_Members.Text = "Pipes and junctions in group"
        '
        'LST_Members
        '
        Me.LST_Members.IntegralHeight = False
        Me.LST_Members.Location = New System.Drawing.Point(204, 28)
        Me.LST_Members.Name = "LST_Members"
        Me.LST_Members.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.LST_Members.Size = New System.Drawing.Size(180, 220)
        Me.LST_Members.TabIndex = 1
        '
        'BTN_CreateGroup
        '
        Me.BTN_CreateGroup.Location = New System.Drawing.Point(12, 256)
        Me.BTN_CreateGroup.Name = "BTN_CreateGroup"
        Me.BTN_CreateGroup.Size = New System.Drawing.Size(75, 24)
        Me.BTN_CreateGroup.TabIndex = 2
        Me.BTN_CreateGroup.Text = "Create..."
        '
        'BTN_RenameGroup
        '
        Me.BTN_RenameGroup.Location = New System.Drawing.Point(93, 256)
        Me.BTN_RenameGroup.Name = "BTN_RenameGroup"
        Me.BTN_RenameGroup.Size = New System.Drawing.Size(75, 24)
        Me.BTN_RenameGroup.TabIndex = 3
        Me.BTN_RenameGroup.Text = "Rename..."
        '
        'BTN_DeleteGroup
        '
        Me.BTN_DeleteGroup.Location = New System.Drawing.Point(174, 256)
        Me.BTN_DeleteGroup.Name = "BTN_DeleteGroup"
        Me.BTN_DeleteGroup.Size = New System.Drawing.Size(75, 24)
        Me.BTN_DeleteGroup.TabIndex = 4
        Me.BTN_DeleteGroup.Text = "Delete"
        '
        'BTN_Close
        '
        Me.BTN_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Close.Location = New System.Drawing.Point(309, 256)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.Size = New System.Drawing.Size(75, 24)
        Me.BTN_Close.TabIndex = 5
        Me.BTN_Close.Text = "Close"
        '
        'GroupManagerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BTN_Close
        Me.ClientSize = New System.Drawing.Size(396, 290)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_Groups, Me.LST_Groups, Me.LBL_Members, Me.LST_Members, Me.BTN_CreateGroup, Me.BTN_RenameGroup, Me.BTN_DeleteGroup, Me.BTN_Close})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GroupManagerForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Group Manager"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LBL_Groups As System.Windows.Forms.Label
    Friend WithEvents LST_Groups As CodeBase.AFTListBox
    Friend WithEvents LBL_Members As System.Windows.Forms.Label
    Friend WithEvents LST_Members As System.Windows.Forms.ListBox
    Friend WithEvents BTN_CreateGroup As System.Windows.Forms.Button
    Friend WithEvents BTN_RenameGroup As System.Windows.Forms.Button
    Friend WithEvents BTN_DeleteGroup As System.Windows.Forms.Button
    Friend WithEvents BTN_Close As System.Windows.Forms.Button
End Class
