<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ThermalLinkProgress_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As ToolTip
    Public WithEvents TIM_Auto As System.Windows.Forms.Timer
    Public WithEvents TXT_Time As TextBox
    Public WithEvents LST_Message As ListBox
    Public WithEvents BTN_ViewOutput As Button
    Public WithEvents BTN_Cancel As Button
    Public WithEvents BTN_Pause As Button
    Public WithEvents FRM_SolverControls As Panel
    Public WithEvents LBL_TimeHeader As Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.TIM_Auto = New System.Windows.Forms.Timer(components)
        Me.TXT_Time = New System.Windows.Forms.TextBox()
        Me.FRM_SolverControls = New System.Windows.Forms.Panel()
        Me.IMG_ArrowRunning = New System.Windows.Forms.PictureBox()
        Me.IMG_FathomRunning = New System.Windows.Forms.PictureBox()
        Me.TXT_HeatRate_Tolerance = New System.Windows.Forms.TextBox()
        Me.LBL_HeatRate_Tolerance = New System.Windows.Forms.Label()
        Me.TXT_HeatRate_OutOfTolerance = New System.Windows.Forms.TextBox()
        Me.LBL_HeatRateOutOfTolerance = New System.Windows.Forms.Label()
        Me.LBL_ArrowIterations = New System.Windows.Forms.Label()
        Me.TXT_ArrowIteration = New System.Windows.Forms.TextBox()
        Me.TXT_FathomIteration = New System.Windows.Forms.TextBox()
        Me.LBL_FathomIterations = New System.Windows.Forms.Label()
        Me.PNL_ViewResultsButtons = New System.Windows.Forms.Panel()
        Me.BTN_Pause = New System.Windows.Forms.Button()
        Me.BTN_ViewOutput = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.LST_Message = New System.Windows.Forms.ListBox()
        Me.LBL_TimeHeader = New System.Windows.Forms.Label()
        Me.FRM_SolverControls.SuspendLayout()
        CType(Me.IMG_ArrowRunning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_FathomRunning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_ViewResultsButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'TIM_Auto
        '
        Me.TIM_Auto.Interval = 5000
        '
        'TXT_Time
        '
        Me.TXT_Time.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Time.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Time.ForeColor = System.Drawing.Color.Black
        Me.TXT_Time.Location = New System.Drawing.Point(279, 8)
        Me.TXT_Time.MaxLength = 0
        Me.TXT_Time.Name = "TXT_Time"
        Me.TXT_Time.ReadOnly = True
        Me.TXT_Time.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Time.Size = New System.Drawing.Size(75, 20)
        Me.TXT_Time.TabIndex = 4
        Me.TXT_Time.Text = "0"
        Me.TXT_Time.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FRM_SolverControls
        '
        Me.FRM_SolverControls.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SolverControls.Controls.Add(Me.IMG_ArrowRunning)
        Me.FRM_SolverControls.Controls.Add(Me.IMG_FathomRunning)
        Me.FRM_SolverControls.Controls.Add(Me.TXT_HeatRate_Tolerance)
        Me.FRM_SolverControls.Controls.Add(Me.LBL_HeatRate_Tolerance)
        Me.FRM_SolverControls.Controls.Add(Me.TXT_HeatRate_OutOfTolerance)
        Me.FRM_SolverControls.Controls.Add(Me.LBL_HeatRateOutOfTolerance)
        Me.FRM_SolverControls.Controls.Add(Me.LBL_ArrowIterations)
        Me.FRM_SolverControls.Controls.Add(Me.TXT_ArrowIteration)
        Me.FRM_SolverControls.Controls.Add(Me.TXT_FathomIteration)
        Me.FRM_SolverControls.Controls.Add(Me.LBL_FathomIterations)
        Me.FRM_SolverControls.Controls.Add(Me.PNL_ViewResultsButtons)
        Me.FRM_SolverControls.Controls.Add(Me.LST_Message)
        Me.FRM_SolverControls.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_SolverControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FRM_SolverControls.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SolverControls.Location = New System.Drawing.Point(0, 32)
        Me.FRM_SolverControls.Name = "FRM_SolverControls"
        Me.FRM_SolverControls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SolverControls.Size = New System.Drawing.Size(366, 334)
        Me.FRM_SolverControls.TabIndex = 36
        '
        'IMG_ArrowRunning
        '
        Me.IMG_ArrowRunning.Image = My.Resources.Resources.Run16
        Me.IMG_ArrowRunning.Location = New System.Drawing.Point(173, 33)
        Me.IMG_ArrowRunning.Name = "IMG_ArrowRunning"
        Me.IMG_ArrowRunning.Size = New System.Drawing.Size(16, 20)
        Me.IMG_ArrowRunning.TabIndex = 66
        Me.IMG_ArrowRunning.TabStop = False
        '
        'IMG_FathomRunning
        '
        Me.IMG_FathomRunning.Image = My.Resources.Resources.Run16
        Me.IMG_FathomRunning.Location = New System.Drawing.Point(173, 7)
        Me.IMG_FathomRunning.Name = "IMG_FathomRunning"
        Me.IMG_FathomRunning.Size = New System.Drawing.Size(16, 20)
        Me.IMG_FathomRunning.TabIndex = 65
        Me.IMG_FathomRunning.TabStop = False
        '
        'TXT_HeatRate_Tolerance
        '
        Me.TXT_HeatRate_Tolerance.AcceptsReturn = True
        Me.TXT_HeatRate_Tolerance.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_HeatRate_Tolerance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_HeatRate_Tolerance.ForeColor = System.Drawing.Color.Black
        Me.TXT_HeatRate_Tolerance.Location = New System.Drawing.Point(287, 85)
        Me.TXT_HeatRate_Tolerance.MaxLength = 0
        Me.TXT_HeatRate_Tolerance.Name = "TXT_HeatRate_Tolerance"
        Me.TXT_HeatRate_Tolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_HeatRate_Tolerance.Size = New System.Drawing.Size(68, 20)
        Me.TXT_HeatRate_Tolerance.TabIndex = 64
        '
        'LBL_HeatRate_Tolerance
        '
        Me.LBL_HeatRate_Tolerance.BackColor = System.Drawing.Color.Transparent
        Me.LBL_HeatRate_Tolerance.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_HeatRate_Tolerance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_HeatRate_Tolerance.Location = New System.Drawing.Point(76, 88)
        Me.LBL_HeatRate_Tolerance.Name = "LBL_HeatRate_Tolerance"
        Me.LBL_HeatRate_Tolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_HeatRate_Tolerance.Size = New System.Drawing.Size(207, 18)
        Me.LBL_HeatRate_Tolerance.TabIndex = 63
        Me.LBL_HeatRate_Tolerance.Text = "Relative Heat Rate Difference Tolerance"
        Me.LBL_HeatRate_Tolerance.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TXT_HeatRate_OutOfTolerance
        '
        Me.TXT_HeatRate_OutOfTolerance.AcceptsReturn = True
        Me.TXT_HeatRate_OutOfTolerance.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_HeatRate_OutOfTolerance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_HeatRate_OutOfTolerance.ForeColor = System.Drawing.Color.Black
        Me.TXT_HeatRate_OutOfTolerance.Location = New System.Drawing.Point(287, 59)
        Me.TXT_HeatRate_OutOfTolerance.MaxLength = 0
        Me.TXT_HeatRate_OutOfTolerance.Name = "TXT_HeatRate_OutOfTolerance"
        Me.TXT_HeatRate_OutOfTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_HeatRate_OutOfTolerance.Size = New System.Drawing.Size(68, 20)
        Me.TXT_HeatRate_OutOfTolerance.TabIndex = 61
        '
        'LBL_HeatRateOutOfTolerance
        '
        Me.LBL_HeatRateOutOfTolerance.BackColor = System.Drawing.Color.Transparent
        Me.LBL_HeatRateOutOfTolerance.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_HeatRateOutOfTolerance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_HeatRateOutOfTolerance.Location = New System.Drawing.Point(23, 59)
        Me.LBL_HeatRateOutOfTolerance.Name = "LBL_HeatRateOutOfTolerance"
        Me.LBL_HeatRateOutOfTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_HeatRateOutOfTolerance.Size = New System.Drawing.Size(260, 18)
        Me.LBL_HeatRateOutOfTolerance.TabIndex = 62
        Me.LBL_HeatRateOutOfTolerance.Text = "Relative Heat Rate Difference: Max Out of Tolerance"
        Me.LBL_HeatRateOutOfTolerance.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LBL_ArrowIterations
        '
        Me.LBL_ArrowIterations.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ArrowIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ArrowIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ArrowIterations.Location = New System.Drawing.Point(190, 34)
        Me.LBL_ArrowIterations.Name = "LBL_ArrowIterations"
        Me.LBL_ArrowIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ArrowIterations.Size = New System.Drawing.Size(82, 17)
        Me.LBL_ArrowIterations.TabIndex = 60
        Me.LBL_ArrowIterations.Text = "Arrow Iterations"
        Me.LBL_ArrowIterations.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TXT_ArrowIteration
        '
        Me.TXT_ArrowIteration.AcceptsReturn = True
        Me.TXT_ArrowIteration.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ArrowIteration.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ArrowIteration.ForeColor = System.Drawing.Color.Black
        Me.TXT_ArrowIteration.Location = New System.Drawing.Point(287, 33)
        Me.TXT_ArrowIteration.MaxLength = 0
        Me.TXT_ArrowIteration.Name = "TXT_ArrowIteration"
        Me.TXT_ArrowIteration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ArrowIteration.Size = New System.Drawing.Size(68, 20)
        Me.TXT_ArrowIteration.TabIndex = 59
        '
        'TXT_FathomIteration
        '
        Me.TXT_FathomIteration.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_FathomIteration.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_FathomIteration.ForeColor = System.Drawing.Color.Black
        Me.TXT_FathomIteration.Location = New System.Drawing.Point(287, 7)
        Me.TXT_FathomIteration.MaxLength = 0
        Me.TXT_FathomIteration.Name = "TXT_FathomIteration"
        Me.TXT_FathomIteration.ReadOnly = True
        Me.TXT_FathomIteration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_FathomIteration.ShortcutsEnabled = False
        Me.TXT_FathomIteration.Size = New System.Drawing.Size(68, 20)
        Me.TXT_FathomIteration.TabIndex = 57
        Me.TXT_FathomIteration.TabStop = False
        '
        'LBL_FathomIterations
        '
        Me.LBL_FathomIterations.BackColor = System.Drawing.Color.Transparent
        Me.LBL_FathomIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FathomIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FathomIterations.Location = New System.Drawing.Point(181, 9)
        Me.LBL_FathomIterations.Name = "LBL_FathomIterations"
        Me.LBL_FathomIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FathomIterations.Size = New System.Drawing.Size(100, 15)
        Me.LBL_FathomIterations.TabIndex = 58
        Me.LBL_FathomIterations.Text = "Fathom Iterations"
        Me.LBL_FathomIterations.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PNL_ViewResultsButtons
        '
        Me.PNL_ViewResultsButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PNL_ViewResultsButtons.Controls.Add(Me.BTN_Pause)
        Me.PNL_ViewResultsButtons.Controls.Add(Me.BTN_ViewOutput)
        Me.PNL_ViewResultsButtons.Controls.Add(Me.BTN_Cancel)
        Me.PNL_ViewResultsButtons.Location = New System.Drawing.Point(12, 266)
        Me.PNL_ViewResultsButtons.Name = "PNL_ViewResultsButtons"
        Me.PNL_ViewResultsButtons.Size = New System.Drawing.Size(343, 54)
        Me.PNL_ViewResultsButtons.TabIndex = 56
        '
        'BTN_Pause
        '
        Me.BTN_Pause.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Pause.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Pause.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Pause.Image = My.Resources.Resources.Media_Controls_Pause
        Me.BTN_Pause.Location = New System.Drawing.Point(62, 4)
        Me.BTN_Pause.Name = "BTN_Pause"
        Me.BTN_Pause.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Pause.Size = New System.Drawing.Size(80, 47)
        Me.BTN_Pause.TabIndex = 2
        Me.BTN_Pause.Text = "&Pause"
        Me.BTN_Pause.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_Pause.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTN_Pause.UseVisualStyleBackColor = False
        '
        'BTN_ViewOutput
        '
        Me.BTN_ViewOutput.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ViewOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ViewOutput.Enabled = False
        Me.BTN_ViewOutput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ViewOutput.Image = My.Resources.Resources.aft16_Datasheet_View
        Me.BTN_ViewOutput.Location = New System.Drawing.Point(234, 4)
        Me.BTN_ViewOutput.Name = "BTN_ViewOutput"
        Me.BTN_ViewOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ViewOutput.Size = New System.Drawing.Size(105, 47)
        Me.BTN_ViewOutput.TabIndex = 1
        Me.BTN_ViewOutput.Text = "   &Output..."
        Me.BTN_ViewOutput.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_ViewOutput.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTN_ViewOutput.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.ti_tb_P_Delete
        Me.BTN_Cancel.Location = New System.Drawing.Point(148, 4)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(80, 47)
        Me.BTN_Cancel.TabIndex = 0
        Me.BTN_Cancel.Text = "&Cancel"
        Me.BTN_Cancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_Cancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'LST_Message
        '
        Me.LST_Message.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LST_Message.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_Message.ForeColor = System.Drawing.Color.Blue
        Me.LST_Message.Location = New System.Drawing.Point(12, 115)
        Me.LST_Message.Name = "LST_Message"
        Me.LST_Message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_Message.Size = New System.Drawing.Size(343, 147)
        Me.LST_Message.TabIndex = 44
        '
        'LBL_TimeHeader
        '
        Me.LBL_TimeHeader.AutoSize = True
        Me.LBL_TimeHeader.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TimeHeader.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_TimeHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TimeHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TimeHeader.Location = New System.Drawing.Point(215, 10)
        Me.LBL_TimeHeader.Name = "LBL_TimeHeader"
        Me.LBL_TimeHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TimeHeader.Size = New System.Drawing.Size(58, 15)
        Me.LBL_TimeHeader.TabIndex = 31
        Me.LBL_TimeHeader.Text = "Run Time:"
        Me.LBL_TimeHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ThermalLinkProgress_Form
        '
        Me.AcceptButton = Me.BTN_ViewOutput
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(366, 366)
        Me.ControlBox = False
        Me.Controls.Add(Me.TXT_Time)
        Me.Controls.Add(Me.FRM_SolverControls)
        Me.Controls.Add(Me.LBL_TimeHeader)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(289, 148)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ThermalLinkProgress_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Thermal Link Run"
        Me.FRM_SolverControls.ResumeLayout(False)
        Me.FRM_SolverControls.PerformLayout()
        CType(Me.IMG_ArrowRunning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_FathomRunning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_ViewResultsButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PNL_ViewResultsButtons As Panel
    Public WithEvents TXT_HeatRate_OutOfTolerance As TextBox
    Public WithEvents LBL_HeatRateOutOfTolerance As Label
    Public WithEvents LBL_ArrowIterations As Label
    Public WithEvents TXT_ArrowIteration As TextBox
    Public WithEvents TXT_FathomIteration As TextBox
    Public WithEvents LBL_FathomIterations As Label
    Public WithEvents LBL_HeatRate_Tolerance As Label
    Public WithEvents TXT_HeatRate_Tolerance As TextBox
    Friend WithEvents IMG_ArrowRunning As PictureBox
    Friend WithEvents IMG_FathomRunning As PictureBox
End Class
