<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnitChangeForm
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
        Me.LBL_Description = New System.Windows.Forms.Label()
        Me.LBL_Grid = New System.Windows.Forms.Label()
        Me.LST_Units = New System.Windows.Forms.ListBox()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_UsePreferred = New System.Windows.Forms.Button()
        Me.GBX_ApplyTo = New System.Windows.Forms.GroupBox()
        Me.OPT_ApplyTo1 = New System.Windows.Forms.RadioButton()
        Me.OPT_ApplyTo0 = New System.Windows.Forms.RadioButton()
        Me.GBX_ApplyTo.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBL_Description
        '
        Me.LBL_Description.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_Description.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Description.Location = New System.Drawing.Point(12, 14)
        Me.LBL_Description.Name = "LBL_Description"
        Me.LBL_Description.Size = New System.Drawing.Size(309, 61)
        Me.LBL_Description.TabIndex = 0
        '
        'LBL_Grid
        '
        Me.LBL_Grid.AutoSize = True
        Me.LBL_Grid.Location = New System.Drawing.Point(12, 80)
        Me.LBL_Grid.Name = "LBL_Grid"
        Me.LBL_Grid.Size = New System.Drawing.Size(26, 13)
        Me.LBL_Grid.TabIndex = 0
        Me.LBL_Grid.Text = "Grid"
        '
        'LST_Units
        '
        Me.LST_Units.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LST_Units.FormattingEnabled = True
        Me.LST_Units.Location = New System.Drawing.Point(12, 123)
        Me.LST_Units.Name = "LST_Units"
        Me.LST_Units.Size = New System.Drawing.Size(200, 95)
        Me.LST_Units.TabIndex = 0
        Me.LST_Units.TabStop = False
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.Location = New System.Drawing.Point(231, 123)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(90, 23)
        Me.BTN_OK.TabIndex = 0
        Me.BTN_OK.TabStop = False
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = True
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.Location = New System.Drawing.Point(231, 152)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 23)
        Me.BTN_Cancel.TabIndex = 0
        Me.BTN_Cancel.TabStop = False
        Me.BTN_Cancel.Text = "&Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = True
        '
        'BTN_UsePreferred
        '
        Me.BTN_UsePreferred.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_UsePreferred.Location = New System.Drawing.Point(231, 195)
        Me.BTN_UsePreferred.Name = "BTN_UsePreferred"
        Me.BTN_UsePreferred.Size = New System.Drawing.Size(90, 23)
        Me.BTN_UsePreferred.TabIndex = 0
        Me.BTN_UsePreferred.TabStop = False
        Me.BTN_UsePreferred.Text = "Use &Preferred"
        Me.BTN_UsePreferred.UseVisualStyleBackColor = True
        '
        'GBX_ApplyTo
        '
        Me.GBX_ApplyTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBX_ApplyTo.Controls.Add(Me.OPT_ApplyTo1)
        Me.GBX_ApplyTo.Controls.Add(Me.OPT_ApplyTo0)
        Me.GBX_ApplyTo.Location = New System.Drawing.Point(12, 247)
        Me.GBX_ApplyTo.Name = "GBX_ApplyTo"
        Me.GBX_ApplyTo.Size = New System.Drawing.Size(309, 106)
        Me.GBX_ApplyTo.TabIndex = 0
        Me.GBX_ApplyTo.TabStop = False
        Me.GBX_ApplyTo.Text = "Apply Unit Changes To:"
        '
        'OPT_ApplyTo1
        '
        Me.OPT_ApplyTo1.Location = New System.Drawing.Point(13, 56)
        Me.OPT_ApplyTo1.Name = "OPT_ApplyTo1"
        Me.OPT_ApplyTo1.Size = New System.Drawing.Size(259, 42)
        Me.OPT_ApplyTo1.TabIndex = 2
        Me.OPT_ApplyTo1.TabStop = True
        Me.OPT_ApplyTo1.Text = "&All Junction Tables (output control defaults not changed)"
        Me.OPT_ApplyTo1.UseVisualStyleBackColor = True
        '
        'OPT_ApplyTo0
        '
        Me.OPT_ApplyTo0.Location = New System.Drawing.Point(13, 19)
        Me.OPT_ApplyTo0.Name = "OPT_ApplyTo0"
        Me.OPT_ApplyTo0.Size = New System.Drawing.Size(282, 41)
        Me.OPT_ApplyTo0.TabIndex = 1
        Me.OPT_ApplyTo0.TabStop = True
        Me.OPT_ApplyTo0.Text = "Current &Junction Table (output control defaults not changed)"
        Me.OPT_ApplyTo0.UseVisualStyleBackColor = True
        '
        'UnitChangeForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(340, 365)
        Me.ControlBox = False
        Me.Controls.Add(Me.GBX_ApplyTo)
        Me.Controls.Add(Me.BTN_UsePreferred)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.LST_Units)
        Me.Controls.Add(Me.LBL_Grid)
        Me.Controls.Add(Me.LBL_Description)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UnitChangeForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Units"
        Me.GBX_ApplyTo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBL_Description As System.Windows.Forms.Label
    Friend WithEvents LBL_Grid As System.Windows.Forms.Label
    Friend WithEvents LST_Units As System.Windows.Forms.ListBox
    Friend WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents BTN_Cancel As System.Windows.Forms.Button
    Friend WithEvents BTN_UsePreferred As System.Windows.Forms.Button
    Friend WithEvents GBX_ApplyTo As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_ApplyTo1 As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_ApplyTo0 As System.Windows.Forms.RadioButton
End Class
