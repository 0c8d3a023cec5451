<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GeneralOptionsForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents LBL_GeneralOptions As System.Windows.Forms.Label
	Friend WithEvents OPT_GeneralOptions_Option0 As System.Windows.Forms.RadioButton
	Friend WithEvents OPT_GeneralOptions_Option1 As System.Windows.Forms.RadioButton
	Friend WithEvents OPT_GeneralOptions_Option2 As System.Windows.Forms.RadioButton
	Friend WithEvents OPT_GeneralOptions_Option3 As System.Windows.Forms.RadioButton
	Friend WithEvents BTN_OK As System.Windows.Forms.Button
	Friend WithEvents CHK_RememberSelection As System.Windows.Forms.CheckBox
	Friend WithEvents BTN_Cancel As System.Windows.Forms.Button
	Friend WithEvents BTN_Help As System.Windows.Forms.Button
	Friend WithEvents TIM_Timer As System.Windows.Forms.Timer
	Friend WithEvents GBX_Message As System.Windows.Forms.GroupBox
	Friend WithEvents LBL_TestWidth As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LBL_GeneralOptions = New System.Windows.Forms.Label()
        Me.OPT_GeneralOptions_Option0 = New System.Windows.Forms.RadioButton()
        Me.OPT_GeneralOptions_Option1 = New System.Windows.Forms.RadioButton()
        Me.OPT_GeneralOptions_Option2 = New System.Windows.Forms.RadioButton()
        Me.OPT_GeneralOptions_Option3 = New System.Windows.Forms.RadioButton()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.CHK_RememberSelection = New System.Windows.Forms.CheckBox()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.TIM_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.GBX_Message = New System.Windows.Forms.GroupBox()
        Me.LBL_TestWidth = New System.Windows.Forms.Label()
        Me.GBX_Message.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBL_GeneralOptions
        '
        Me.LBL_GeneralOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_GeneralOptions.Location = New System.Drawing.Point(4, 14)
        Me.LBL_GeneralOptions.Name = "LBL_GeneralOptions"
        Me.LBL_GeneralOptions.Size = New System.Drawing.Size(389, 67)
        Me.LBL_GeneralOptions.TabIndex = 0
        Me.LBL_GeneralOptions.Text = "LBL_GeneralOptions"
        '
        'OPT_GeneralOptions_Option0
        '
        Me.OPT_GeneralOptions_Option0.AutoSize = True
        Me.OPT_GeneralOptions_Option0.Location = New System.Drawing.Point(17, 107)
        Me.OPT_GeneralOptions_Option0.Name = "OPT_GeneralOptions_Option0"
        Me.OPT_GeneralOptions_Option0.Size = New System.Drawing.Size(65, 17)
        Me.OPT_GeneralOptions_Option0.TabIndex = 1
        Me.OPT_GeneralOptions_Option0.TabStop = True
        Me.OPT_GeneralOptions_Option0.Text = "Option 0"
        Me.OPT_GeneralOptions_Option0.UseVisualStyleBackColor = True
        '
        'OPT_GeneralOptions_Option1
        '
        Me.OPT_GeneralOptions_Option1.AutoSize = True
        Me.OPT_GeneralOptions_Option1.Location = New System.Drawing.Point(17, 130)
        Me.OPT_GeneralOptions_Option1.Name = "OPT_GeneralOptions_Option1"
        Me.OPT_GeneralOptions_Option1.Size = New System.Drawing.Size(65, 17)
        Me.OPT_GeneralOptions_Option1.TabIndex = 2
        Me.OPT_GeneralOptions_Option1.TabStop = True
        Me.OPT_GeneralOptions_Option1.Text = "Option 1"
        Me.OPT_GeneralOptions_Option1.UseVisualStyleBackColor = True
        '
        'OPT_GeneralOptions_Option2
        '
        Me.OPT_GeneralOptions_Option2.AutoSize = True
        Me.OPT_GeneralOptions_Option2.Location = New System.Drawing.Point(17, 153)
        Me.OPT_GeneralOptions_Option2.Name = "OPT_GeneralOptions_Option2"
        Me.OPT_GeneralOptions_Option2.Size = New System.Drawing.Size(65, 17)
        Me.OPT_GeneralOptions_Option2.TabIndex = 3
        Me.OPT_GeneralOptions_Option2.TabStop = True
        Me.OPT_GeneralOptions_Option2.Text = "Option 2"
        Me.OPT_GeneralOptions_Option2.UseVisualStyleBackColor = True
        '
        'OPT_GeneralOptions_Option3
        '
        Me.OPT_GeneralOptions_Option3.AutoSize = True
        Me.OPT_GeneralOptions_Option3.Location = New System.Drawing.Point(17, 176)
        Me.OPT_GeneralOptions_Option3.Name = "OPT_GeneralOptions_Option3"
        Me.OPT_GeneralOptions_Option3.Size = New System.Drawing.Size(65, 17)
        Me.OPT_GeneralOptions_Option3.TabIndex = 4
        Me.OPT_GeneralOptions_Option3.TabStop = True
        Me.OPT_GeneralOptions_Option3.Text = "Option 3"
        Me.OPT_GeneralOptions_Option3.UseVisualStyleBackColor = True
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.Location = New System.Drawing.Point(15, 231)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(75, 23)
        Me.BTN_OK.TabIndex = 0
        Me.BTN_OK.TabStop = False
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = True
        '
        'CHK_RememberSelection
        '
        Me.CHK_RememberSelection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CHK_RememberSelection.AutoSize = True
        Me.CHK_RememberSelection.Location = New System.Drawing.Point(17, 205)
        Me.CHK_RememberSelection.Name = "CHK_RememberSelection"
        Me.CHK_RememberSelection.Size = New System.Drawing.Size(273, 17)
        Me.CHK_RememberSelection.TabIndex = 5
        Me.CHK_RememberSelection.Text = "Remember My Selection and Don't Show This Again"
        Me.CHK_RememberSelection.UseVisualStyleBackColor = True
        Me.CHK_RememberSelection.Visible = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.Location = New System.Drawing.Point(96, 231)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Cancel.TabIndex = 0
        Me.BTN_Cancel.TabStop = False
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = True
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.Location = New System.Drawing.Point(177, 231)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Help.TabIndex = 0
        Me.BTN_Help.TabStop = False
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = True
        Me.BTN_Help.Visible = False
        '
        'TIM_Timer
        '
        '
        'GBX_Message
        '
        Me.GBX_Message.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBX_Message.Controls.Add(Me.LBL_GeneralOptions)
        Me.GBX_Message.Location = New System.Drawing.Point(8, 2)
        Me.GBX_Message.Name = "GBX_Message"
        Me.GBX_Message.Size = New System.Drawing.Size(399, 89)
        Me.GBX_Message.TabIndex = 0
        Me.GBX_Message.TabStop = False
        '
        'LBL_TestWidth
        '
        Me.LBL_TestWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_TestWidth.AutoSize = True
        Me.LBL_TestWidth.Location = New System.Drawing.Point(326, 236)
        Me.LBL_TestWidth.Name = "LBL_TestWidth"
        Me.LBL_TestWidth.Size = New System.Drawing.Size(81, 13)
        Me.LBL_TestWidth.TabIndex = 0
        Me.LBL_TestWidth.Text = "LBL_TestWidth"
        Me.LBL_TestWidth.Visible = False
        '
        'GeneralOptionsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(418, 266)
        Me.ControlBox = False
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.LBL_TestWidth)
        Me.Controls.Add(Me.OPT_GeneralOptions_Option3)
        Me.Controls.Add(Me.OPT_GeneralOptions_Option2)
        Me.Controls.Add(Me.OPT_GeneralOptions_Option1)
        Me.Controls.Add(Me.OPT_GeneralOptions_Option0)
        Me.Controls.Add(Me.GBX_Message)
        Me.Controls.Add(Me.CHK_RememberSelection)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GeneralOptionsForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GeneralOptionsForm"
        Me.GBX_Message.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
