<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolidsEditForm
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
        Me.LST_Solids = New System.Windows.Forms.ListBox()
        Me.BTN_Add = New System.Windows.Forms.Button()
        Me.BTN_Delete = New System.Windows.Forms.Button()
        Me.FRM_Solid = New System.Windows.Forms.GroupBox()
        Me.LBL_Name = New System.Windows.Forms.Label()
        Me.TXT_Name = New System.Windows.Forms.TextBox()
        Me.LBL_Density = New System.Windows.Forms.Label()
        Me.TXT_Density = New System.Windows.Forms.TextBox()
        Me.LBL_DensityUnits = New System.Windows.Forms.Label()
        Me.LBL_d50 = New System.Windows.Forms.Label()
        Me.TXT_d50 = New System.Windows.Forms.TextBox()
        Me.LBL_d50Units = New System.Windows.Forms.Label()
        Me.LBL_d85 = New System.Windows.Forms.Label()
        Me.TXT_d85 = New System.Windows.Forms.TextBox()
        Me.LBL_d85Units = New System.Windows.Forms.Label()
        Me.LBL_VoVs = New System.Windows.Forms.Label()
        Me.TXT_VoVs = New System.Windows.Forms.TextBox()
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.FRM_Solid.SuspendLayout()
        Me.SuspendLayout()
        '
        'LST_Solids
        '
        Me.LST_Solids.IntegralHeight = False
        Me.LST_Solids.Location = New System.Drawing.Point(12, 12)
        Me.LST_Solids.Name = "LST_Solids"
        Me.LST_Solids.Size = New System.Drawing.Size(160, 170)
        Me.LST_Solids.TabIndex = 0
        '
        'BTN_Add
        '
        Me.BTN_Add.Location = New System.Drawing.Point(12, 188)
        Me.BTN_Add.Name = "BTN_Add"
        Me.BTN_Add.Size = New System.Drawing.Size(75, 24)
        Me.BTN_Add.TabIndex = 1
        Me.BTN_Add.Text = "Add"
        '
        'BTN_Delete
        '
        Me.BTN_Delete.Location = New System.Drawing.Point(97, 188)
        Me.BTN_Delete.Name = "BTN_Delete"
        Me.BTN_Delete.Size = New System.Drawing.Size(75, 24)
        Me.BTN_Delete.TabIndex = 2
        Me.BTN_Delete.Text = "Delete"
        '
        'FRM_Solid: one row a field, label, box and units
        '
        Me.FRM_Solid.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_Name, Me.TXT_Name, Me.LBL_Density, Me.TXT_Density, Me.LBL_DensityUnits, Me.LBL_d50, Me.TXT_d50, Me.LBL_d50Units, Me.LBL_d85, Me.TXT_d85, Me.LBL_d85Units, Me.LBL_VoVs, Me.TXT_VoVs})
        Me.FRM_Solid.Location = New System.Drawing.Point(184, 6)
        Me.FRM_Solid.Name = "FRM_Solid"
        Me.FRM_Solid.Size = New System.Drawing.Size(300, 176)
        Me.FRM_Solid.TabIndex = 3
        Me.FRM_Solid.Text = "Solid"
        Me.LBL_Name.Location = New System.Drawing.Point(10, 25)
        Me.LBL_Name.Size = New System.Drawing.Size(80, 16)
        Me.LBL_Name.Text = "Name"
        Me.TXT_Name.Location = New System.Drawing.Point(96, 22)
        Me.TXT_Name.Name = "TXT_Name"
        Me.TXT_Name.Size = New System.Drawing.Size(190, 20)
        Me.TXT_Name.TabIndex = 0
        Me.LBL_Density.Location = New System.Drawing.Point(10, 55)
        Me.LBL_Density.Size = New System.Drawing.Size(80, 16)
        Me.LBL_Density.Text = "Density"
        Me.TXT_Density.Location = New System.Drawing.Point(96, 52)
        Me.TXT_Density.Name = "TXT_Density"
        Me.TXT_Density.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Density.TabIndex = 1
        Me.LBL_DensityUnits.Location = New System.Drawing.Point(202, 55)
        Me.LBL_DensityUnits.Size = New System.Drawing.Size(84, 16)
        Me.LBL_d50.Location = New System.Drawing.Point(10, 85)
        Me.LBL_d50.Size = New System.Drawing.Size(80, 16)
        Me.LBL_d50.Text = "d50"
        Me.TXT_d50.Location = New System.Drawing.Point(96, 82)
        Me.TXT_d50.Name = "TXT_d50"
        Me.TXT_d50.Size = New System.Drawing.Size(100, 20)
        Me.TXT_d50.TabIndex = 2
        Me.LBL_d50Units.Location = New System.Drawing.Point(202, 85)
        Me.LBL_d50Units.Size = New System.Drawing.Size(84, 16)
        Me.LBL_d85.Location = New System.Drawing.Point(10, 115)
        Me.LBL_d85.Size = New System.Drawing.Size(80, 16)
        Me.LBL_d85.Text = "d85"
        Me.TXT_d85.Location = New System.Drawing.Point(96, 112)
        Me.TXT_d85.Name = "TXT_d85"
        Me.TXT_d85.Size = New System.Drawing.Size(100, 20)
        Me.TXT_d85.TabIndex = 3
        Me.LBL_d85Units.Location = New System.Drawing.Point(202, 115)
        Me.LBL_d85Units.Size = New System.Drawing.Size(84, 16)
        Me.LBL_VoVs.Location = New System.Drawing.Point(10, 145)
        Me.LBL_VoVs.Size = New System.Drawing.Size(80, 16)
        Me.LBL_VoVs.Text = "Vo/Vs"
        Me.TXT_VoVs.Location = New System.Drawing.Point(96, 142)
        Me.TXT_VoVs.Name = "TXT_VoVs"
        Me.TXT_VoVs.Size = New System.Drawing.Size(100, 20)
        Me.TXT_VoVs.TabIndex = 4
        '
        'BTN_Close
        '
        Me.BTN_Close.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BTN_Close.Location = New System.Drawing.Point(409, 188)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.Size = New System.Drawing.Size(75, 24)
        Me.BTN_Close.TabIndex = 4
        Me.BTN_Close.Text = "Close"
        '
        'SolidsEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BTN_Close
        Me.ClientSize = New System.Drawing.Size(496, 222)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LST_Solids, Me.BTN_Add, Me.BTN_Delete, Me.FRM_Solid, Me.BTN_Close})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SolidsEditForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Solids Database"
        Me.FRM_Solid.ResumeLayout(False)
        Me.FRM_Solid.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LST_Solids As System.Windows.Forms.ListBox
    Friend WithEvents BTN_Add As System.Windows.Forms.Button
    Friend WithEvents BTN_Delete As System.Windows.Forms.Button
    Friend WithEvents FRM_Solid As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_Name As System.Windows.Forms.Label
    Friend WithEvents TXT_Name As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Density As System.Windows.Forms.Label
    Friend WithEvents TXT_Density As System.Windows.Forms.TextBox
    Friend WithEvents LBL_DensityUnits As System.Windows.Forms.Label
    Friend WithEvents LBL_d50 As System.Windows.Forms.Label
    Friend WithEvents TXT_d50 As System.Windows.Forms.TextBox
    Friend WithEvents LBL_d50Units As System.Windows.Forms.Label
    Friend WithEvents LBL_d85 As System.Windows.Forms.Label
    Friend WithEvents TXT_d85 As System.Windows.Forms.TextBox
    Friend WithEvents LBL_d85Units As System.Windows.Forms.Label
    Friend WithEvents LBL_VoVs As System.Windows.Forms.Label
    Friend WithEvents TXT_VoVs As System.Windows.Forms.TextBox
    Friend WithEvents BTN_Close As System.Windows.Forms.Button
End Class
