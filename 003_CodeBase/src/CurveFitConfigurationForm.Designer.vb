<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CurveFitConfigurationForm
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
        Me.LBL_FluidName = New System.Windows.Forms.Label()
        Me.TXT_FluidName = New System.Windows.Forms.TextBox()
        Me.LBL_Order = New System.Windows.Forms.Label()
        Me.CMB_Order = New System.Windows.Forms.ComboBox()
        Me.GRD_Data = New Global.C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LBL_FluidName
        '
        Me.LBL_FluidName.Location = New System.Drawing.Point(12, 15)
        Me.LBL_FluidName.Name = "LBL_FluidName"
        Me.LBL_FluidName.Size = New System.Drawing.Size(70, 16)
        Me.LBL_FluidName.Text = "Fluid Name"
        '
        'TXT_FluidName
        '
        Me.TXT_FluidName.Location = New System.Drawing.Point(88, 12)
        Me.TXT_FluidName.Name = "TXT_FluidName"
        Me.TXT_FluidName.Size = New System.Drawing.Size(220, 20)
        Me.TXT_FluidName.TabIndex = 0
        '
        'LBL_Order
        '
        Me.LBL_Order.Location = New System.Drawing.Point(330, 15)
        Me.LBL_Order.Name = "LBL_Order"
        Me.LBL_Order.Size = New System.Drawing.Size(110, 16)
        Me.LBL_Order.Text = "Polynomial Order"
        '
        'CMB_Order
        '
        Me.CMB_Order.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Order.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.CMB_Order.Location = New System.Drawing.Point(446, 12)
        Me.CMB_Order.Name = "CMB_Order"
        Me.CMB_Order.Size = New System.Drawing.Size(50, 21)
        Me.CMB_Order.TabIndex = 1
        '
        'GRD_Data
        '
        Me.GRD_Data.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GRD_Data.Editable = Global.C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Data.Location = New System.Drawing.Point(12, 42)
        Me.GRD_Data.Name = "GRD_Data"
        Me.GRD_Data.Size = New System.Drawing.Size(660, 330)
        Me.GRD_Data.TabIndex = 2
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.Location = New System.Drawing.Point(516, 380)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(75, 24)
        Me.BTN_OK.TabIndex = 3
        Me.BTN_OK.Text = "OK"
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.Location = New System.Drawing.Point(597, 380)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(75, 24)
        Me.BTN_Cancel.TabIndex = 4
        Me.BTN_Cancel.Text = "Cancel"
        '
        'CurveFitConfigurationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(684, 412)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LBL_FluidName, Me.TXT_FluidName, Me.LBL_Order, Me.CMB_Order, Me.GRD_Data, Me.BTN_OK, Me.BTN_Cancel})
        Me.MinimizeBox = False
        Me.Name = "CurveFitConfigurationForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Curve Fit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBL_FluidName As System.Windows.Forms.Label
    Friend WithEvents TXT_FluidName As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Order As System.Windows.Forms.Label
    Friend WithEvents CMB_Order As System.Windows.Forms.ComboBox
    Friend WithEvents GRD_Data As Global.C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents BTN_Cancel As System.Windows.Forms.Button
End Class
