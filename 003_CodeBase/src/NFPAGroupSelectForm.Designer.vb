<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NFPAGroupSelectForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BTN_Ok = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.AFTLST_NFPAGroupSelect = New CodeBase.AFTListBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(222, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select a Group for the NFPA Report:"
        '
        'BTN_Ok
        '
        Me.BTN_Ok.Image = My.Resources.Resources.aft16_check
        Me.BTN_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Ok.Location = New System.Drawing.Point(151, 181)
        Me.BTN_Ok.Name = "BTN_Ok"
        Me.BTN_Ok.Size = New System.Drawing.Size(75, 32)
        Me.BTN_Ok.TabIndex = 2
        Me.BTN_Ok.Text = "OK"
        Me.BTN_Ok.UseVisualStyleBackColor = True
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(232, 181)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(75, 32)
        Me.BTN_Cancel.TabIndex = 3
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BTN_Cancel.UseVisualStyleBackColor = True
        '
        'AFTLST_NFPAGroupSelect
        '
        Me.AFTLST_NFPAGroupSelect.FormattingEnabled = True
        Me.AFTLST_NFPAGroupSelect.ItemHeight = 16
        Me.AFTLST_NFPAGroupSelect.Location = New System.Drawing.Point(12, 28)
        Me.AFTLST_NFPAGroupSelect.Name = "AFTLST_NFPAGroupSelect"
        Me.AFTLST_NFPAGroupSelect.SelectedIndexLast = 0
        Me.AFTLST_NFPAGroupSelect.Size = New System.Drawing.Size(295, 132)
        Me.AFTLST_NFPAGroupSelect.TabIndex = 1
        '
        'NFPAGroupSelectForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(319, 219)
        Me.Controls.Add(Me.AFTLST_NFPAGroupSelect)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_Ok)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NFPAGroupSelectForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select NFPA Group"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BTN_Ok As System.Windows.Forms.Button
    Friend WithEvents BTN_Cancel As System.Windows.Forms.Button
    Friend WithEvents AFTLST_NFPAGroupSelect As AFTListBox
End Class
