<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OrderForm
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
        Me.PIC_AppIcon = New System.Windows.Forms.PictureBox
        Me.PIC_AFT = New System.Windows.Forms.PictureBox
        Me.BTN_Close = New System.Windows.Forms.Button
        Me.LBL_OrderInfo1 = New System.Windows.Forms.Label
        Me.LBL_OrderInfo3 = New System.Windows.Forms.Label
        Me.LBL_OrderInfo4 = New System.Windows.Forms.Label
        Me.LBL_OrderInfo2 = New System.Windows.Forms.Label
        CType(Me.PIC_AppIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_AFT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PIC_AppIcon
        '
        Me.PIC_AppIcon.Location = New System.Drawing.Point(12, 12)
        Me.PIC_AppIcon.Name = "PIC_AppIcon"
        Me.PIC_AppIcon.Size = New System.Drawing.Size(64, 64)
        Me.PIC_AppIcon.TabIndex = 0
        Me.PIC_AppIcon.TabStop = False
        '
        'PIC_AFT
        '
        Me.PIC_AFT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PIC_AFT.BackColor = System.Drawing.Color.White
        Me.PIC_AFT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PIC_AFT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC_AFT.Image = My.Resources.AFT
        Me.PIC_AFT.Location = New System.Drawing.Point(327, 12)
        Me.PIC_AFT.Name = "PIC_AFT"
        Me.PIC_AFT.Size = New System.Drawing.Size(125, 100)
        Me.PIC_AFT.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC_AFT.TabIndex = 1
        Me.PIC_AFT.TabStop = False
        '
        'BTN_Close
        '
        Me.BTN_Close.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BTN_Close.Location = New System.Drawing.Point(195, 225)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Close.TabIndex = 2
        Me.BTN_Close.Text = "&Close"
        Me.BTN_Close.UseVisualStyleBackColor = True
        '
        'LBL_OrderInfo1
        '
        Me.LBL_OrderInfo1.AutoSize = True
        Me.LBL_OrderInfo1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LBL_OrderInfo1.Location = New System.Drawing.Point(89, 12)
        Me.LBL_OrderInfo1.Name = "LBL_OrderInfo1"
        Me.LBL_OrderInfo1.Size = New System.Drawing.Size(227, 26)
        Me.LBL_OrderInfo1.TabIndex = 3
        Me.LBL_OrderInfo1.Text = "Call Northwind or check brochures for current prices." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Quantity discounts a" & _
            "vailable."
        '
        'LBL_OrderInfo3
        '
        Me.LBL_OrderInfo3.AutoSize = True
        Me.LBL_OrderInfo3.Location = New System.Drawing.Point(89, 79)
        Me.LBL_OrderInfo3.Name = "LBL_OrderInfo3"
        Me.LBL_OrderInfo3.Size = New System.Drawing.Size(199, 104)
        Me.LBL_OrderInfo3.TabIndex = 4
        Me.LBL_OrderInfo3.Text = "Northwind Engineering" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "100 Example Street, Suite 100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Springfield" & _
            ", ST, 00000, USA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Phone: (555) 555-0100 / (555) 555-0101" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fax: (55" & _
            "5) 555-0102" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Internet: www.northwind.example / sales@northwind.example"
        '
        'LBL_OrderInfo4
        '
        Me.LBL_OrderInfo4.AutoSize = True
        Me.LBL_OrderInfo4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LBL_OrderInfo4.Location = New System.Drawing.Point(89, 199)
        Me.LBL_OrderInfo4.Name = "LBL_OrderInfo4"
        Me.LBL_OrderInfo4.Size = New System.Drawing.Size(167, 13)
        Me.LBL_OrderInfo4.TabIndex = 5
        Me.LBL_OrderInfo4.Text = "VISA/MC/AMEX orders accepted"
        '
        'LBL_OrderInfo2
        '
        Me.LBL_OrderInfo2.AutoSize = True
        Me.LBL_OrderInfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_OrderInfo2.Location = New System.Drawing.Point(89, 52)
        Me.LBL_OrderInfo2.Name = "LBL_OrderInfo2"
        Me.LBL_OrderInfo2.Size = New System.Drawing.Size(189, 13)
        Me.LBL_OrderInfo2.TabIndex = 6
        Me.LBL_OrderInfo2.Text = "To order, contact Northwind at the following:"
        '
        'OrderForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(464, 260)
        Me.ControlBox = False
        Me.Controls.Add(Me.LBL_OrderInfo2)
        Me.Controls.Add(Me.LBL_OrderInfo4)
        Me.Controls.Add(Me.LBL_OrderInfo3)
        Me.Controls.Add(Me.LBL_OrderInfo1)
        Me.Controls.Add(Me.BTN_Close)
        Me.Controls.Add(Me.PIC_AFT)
        Me.Controls.Add(Me.PIC_AppIcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OrderForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OrderForm"
        CType(Me.PIC_AppIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_AFT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PIC_AppIcon As System.Windows.Forms.PictureBox
    Friend WithEvents PIC_AFT As System.Windows.Forms.PictureBox
    Friend WithEvents BTN_Close As System.Windows.Forms.Button
    Friend WithEvents LBL_OrderInfo1 As System.Windows.Forms.Label
    Friend WithEvents LBL_OrderInfo3 As System.Windows.Forms.Label
    Friend WithEvents LBL_OrderInfo4 As System.Windows.Forms.Label
    Friend WithEvents LBL_OrderInfo2 As System.Windows.Forms.Label
End Class
