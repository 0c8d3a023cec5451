<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataFormatForm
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
        Me.LBL_FileName = New System.Windows.Forms.Label()
        Me.LBL_Format = New System.Windows.Forms.Label()
        Me.FRM_Separator = New System.Windows.Forms.GroupBox()
        Me.OPT_Separator_Comma = New System.Windows.Forms.RadioButton()
        Me.OPT_Separator_Blank = New System.Windows.Forms.RadioButton()
        Me.OPT_Separator_Tab = New System.Windows.Forms.RadioButton()
        Me.CHK_IgnoreFirstLine = New System.Windows.Forms.CheckBox()
        Me.TXT_Preview = New System.Windows.Forms.TextBox()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.FRM_Separator.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBL_FileName
        '
        Me.LBL_FileName.AutoEllipsis = True
        Me.LBL_FileName.Location = New System.Drawing.Point(12, 9)
        Me.LBL_FileName.Name = "LBL_FileName"
        Me.LBL_FileName.Size = New System.Drawing.Size(400, 18)
        '
        'LBL_Format
        '
        Me.LBL_Format.Location = New System.Drawing.Point(12, 29)
        Me.LBL_Format.Name = "LBL_Format"
        Me.LBL_Format.Size = New System.Drawing.Size(400, 18)
        '
        'FRM_Separator
        '
        Me.FRM_Separator.Controls.AddRange(New System.Windows.Forms.Control() {Me.OPT_Separator_Comma, Me.OPT_Separator_Blank, Me.OPT_Separator_Tab})
        Me.FRM_Separator.Location = New System.Drawing.Point(12, 52)
        Me.FRM_Separator.Name = "FRM_Separator"
        Me.FRM_Separator.Size = New System.Drawing.Size(250, 46)
        Me.FRM_Separator.Text = "Separator"
        Me.OPT_Separator_Comma.Checked = True
        Me.OPT_Separator_Comma.Location = New System.Drawing.Point(10, 18)
        Me.OPT_Separator_Comma.Name = "OPT_Separator_Comma"
        Me.OPT_Separator_Comma.Size = New System.Drawing.Size(70, 20)
        Me.OPT_Separator_Comma.TabIndex = 0
        Me.OPT_Separator_Comma.Text = "Comma"
        Me.OPT_Separator_Blank.Location = New System.Drawing.Point(86, 18)
        Me.OPT_Separator_Blank.Name = "OPT_Separator_Blank"
        Me.OPT_Separator_Blank.Size = New System.Drawing.Size(70, 20)
        Me.OPT_Separator_Blank.TabIndex = 1
        Me.OPT_Separator_Blank.Text = "Space"
        Me.OPT_Separator_Tab.Location = New System.Drawing.Point(162, 18)
        Me.OPT_Separator_Tab.Name = "OPT_Separator_Tab"
        Me.OPT_Separator_Tab.Size = New System.Drawing.Size(70, 20)
        Me.OPT_Separator_Tab.TabIndex = 2
        Me.OPT_Separator_Tab.Text = "Tab"
        '
        'CHK_IgnoreFirstLine
        '
        Me.CHK_IgnoreFirstLine.Location = New System.Drawing.Point(272, 70)
        Me.CHK_IgnoreFirstLine.Name = "CHK_IgnoreFirstLine"
        Me.CHK_IgnoreFirstLine.Size = New System.Drawing.Size(140, 20)
        Me.CHK_IgnoreFirstLine.TabIndex = 1
        Me.CHK_IgnoreFirstLine.Text = "Ignore first line"
        '
        'TXT_Preview
        '
        Me.TXT_Preview.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.TXT_Preview.Location = New System.Drawing.Point(12, 106)
        Me.TXT_Preview.Multiline = True
        Me.TXT_Preview.Name = "TXT_Preview"
        Me.TXT_Preview.ReadOnly = True
        Me.TXT_Preview.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TXT_Preview.Size = New System.Drawing.Size(400, 140)
        Me.TXT_Preview.TabStop = False
        Me.TXT_Preview.WordWrap = False
        '
        'BTN_OK
        '
        Me.BTN_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BTN_OK.Location = New System.Drawing.Point(256, 254)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(75, 24)
        Me.BTN_OK.TabIndex = 2
        Me.BTN_OK.Text = "OK"
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.Location = New System.Drawing.Point(337, 254)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(75, 24)
        Me.BTN_Cancel.TabIndex = 3
        Me.BTN_Cancel.Text = "Cancel"
        '
        'DataFormatForm
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(424, 288)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_FileName, Me.LBL_Format, Me.FRM_Separator, Me.CHK_IgnoreFirstLine, Me.TXT_Preview, Me.BTN_OK, Me.BTN_Cancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataFormatForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Data Format"
        Me.FRM_Separator.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBL_FileName As System.Windows.Forms.Label
    Friend WithEvents LBL_Format As System.Windows.Forms.Label
    Friend WithEvents FRM_Separator As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_Separator_Comma As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Separator_Blank As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Separator_Tab As System.Windows.Forms.RadioButton
    Friend WithEvents CHK_IgnoreFirstLine As System.Windows.Forms.CheckBox
    Friend WithEvents TXT_Preview As System.Windows.Forms.TextBox
    Friend WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents BTN_Cancel As System.Windows.Forms.Button
End Class
