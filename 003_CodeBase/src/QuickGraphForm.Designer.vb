<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuickGraphForm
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
        Me.LBL_Text_0 = New System.Windows.Forms.Label()
        Me.LBL_Text_1 = New System.Windows.Forms.Label()
        Me.LBL_Text_2 = New System.Windows.Forms.Label()
        Me.LBL_Text_3 = New System.Windows.Forms.Label()
        Me.LBL_Text_4 = New System.Windows.Forms.Label()
        Me.LBL_Text_5 = New System.Windows.Forms.Label()
        Me.LBL_Text_6 = New System.Windows.Forms.Label()
        Me.LBL_Text_7 = New System.Windows.Forms.Label()
        Me.GRA_Curve = New CodeBase.RENVEVIAGraph()
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LBL_Text_0 to LBL_Text_7: one line each, the first in bold
        '
        Me.LBL_Text_0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LBL_Text_0.Location = New System.Drawing.Point(12, 8)
        Me.LBL_Text_0.Name = "LBL_Text_0"
        Me.LBL_Text_0.Size = New System.Drawing.Size(560, 18)
        Me.LBL_Text_1.Location = New System.Drawing.Point(12, 26)
        Me.LBL_Text_1.Name = "LBL_Text_1"
        Me.LBL_Text_1.Size = New System.Drawing.Size(560, 18)
        Me.LBL_Text_2.Location = New System.Drawing.Point(12, 44)
        Me.LBL_Text_2.Name = "LBL_Text_2"
        Me.LBL_Text_2.Size = New System.Drawing.Size(560, 18)
        Me.LBL_Text_3.Location = New System.Drawing.Point(12, 62)
        Me.LBL_Text_3.Name = "LBL_Text_3"
        Me.LBL_Text_3.Size = New System.Drawing.Size(180, 18)
        Me.LBL_Text_4.Location = New System.Drawing.Point(200, 62)
        Me.LBL_Text_4.Name = "LBL_Text_4"
        Me.LBL_Text_4.Size = New System.Drawing.Size(180, 18)
        Me.LBL_Text_5.Location = New System.Drawing.Point(388, 62)
        Me.LBL_Text_5.Name = "LBL_Text_5"
        Me.LBL_Text_5.Size = New System.Drawing.Size(180, 18)
        Me.LBL_Text_6.Location = New System.Drawing.Point(12, 80)
        Me.LBL_Text_6.Name = "LBL_Text_6"
        Me.LBL_Text_6.Size = New System.Drawing.Size(180, 18)
        Me.LBL_Text_7.Location = New System.Drawing.Point(200, 80)
        Me.LBL_Text_7.Name = "LBL_Text_7"
        Me.LBL_Text_7.Size = New System.Drawing.Size(180, 18)
        '
        'GRA_Curve
        '
        Me.GRA_Curve.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GRA_Curve.Location = New System.Drawing.Point(12, 104)
        Me.GRA_Curve.Name = "GRA_Curve"
        Me.GRA_Curve.Size = New System.Drawing.Size(560, 340)
        Me.GRA_Curve.TabIndex = 1
        '
        'BTN_Close
        '
        Me.BTN_Close.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.BTN_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Close.Location = New System.Drawing.Point(497, 452)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.Size = New System.Drawing.Size(75, 24)
        Me.BTN_Close.TabIndex = 0
        Me.BTN_Close.Text = "Close"
        '
        'QuickGraphForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BTN_Close
        Me.ClientSize = New System.Drawing.Size(584, 484)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_Text_0, Me.LBL_Text_1, Me.LBL_Text_2, Me.LBL_Text_3, Me.LBL_Text_4, Me.LBL_Text_5, Me.LBL_Text_6, Me.LBL_Text_7, Me.GRA_Curve, Me.BTN_Close})
        Me.MinimizeBox = False
        Me.Name = "QuickGraphForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Graph"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LBL_Text_0 As System.Windows.Forms.Label
    Friend WithEvents LBL_Text_1 As System.Windows.Forms.Label
    Friend WithEvents LBL_Text_2 As System.Windows.Forms.Label
    Friend WithEvents LBL_Text_3 As System.Windows.Forms.Label
    Friend WithEvents LBL_Text_4 As System.Windows.Forms.Label
    Friend WithEvents LBL_Text_5 As System.Windows.Forms.Label
    Friend WithEvents LBL_Text_6 As System.Windows.Forms.Label
    Friend WithEvents LBL_Text_7 As System.Windows.Forms.Label
    Friend WithEvents GRA_Curve As CodeBase.RENVEVIAGraph
    Friend WithEvents BTN_Close As System.Windows.Forms.Button
End Class
