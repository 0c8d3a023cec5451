<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FluidGroupForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			Static fTerminateCalled As Boolean
			If Not fTerminateCalled Then
				fTerminateCalled = True
			End If
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents BTN_GroupManager As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents GRD_Groups As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents GRD_Fluid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents BTN_SameAsParent As System.Windows.Forms.Button
    Public WithEvents LBL_Fluid As System.Windows.Forms.Label
    Public WithEvents LBL_Groups As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_GroupManager = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.GRD_Groups = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.GRD_Fluid = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.BTN_SameAsParent = New System.Windows.Forms.Button()
        Me.LBL_Fluid = New System.Windows.Forms.Label()
        Me.LBL_Groups = New System.Windows.Forms.Label()
        CType(Me.GRD_Groups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_Fluid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_GroupManager
        '
        Me.BTN_GroupManager.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_GroupManager.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_GroupManager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_GroupManager.Location = New System.Drawing.Point(137, 308)
        Me.BTN_GroupManager.Name = "BTN_GroupManager"
        Me.BTN_GroupManager.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_GroupManager.Size = New System.Drawing.Size(102, 23)
        Me.BTN_GroupManager.TabIndex = 2
        Me.BTN_GroupManager.Text = "&Group Manager..."
        Me.BTN_GroupManager.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(290, 308)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
        Me.BTN_OK.TabIndex = 3
        Me.BTN_OK.Text = "O&K"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(489, 308)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 5
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(387, 308)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 4
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'GRD_Groups
        '
        Me.GRD_Groups.Cols = 3
        Me.GRD_Groups.ColumnInfo = "3,0,0,0,0,95,Columns:"
        Me.GRD_Groups.Editable = Global.C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Groups.ExtendLastCol = True
        Me.GRD_Groups.FixedCols = 0
        Me.GRD_Groups.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Groups.HighLight = Global.C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_Groups.Location = New System.Drawing.Point(20, 28)
        Me.GRD_Groups.Name = "GRD_Groups"
        Me.GRD_Groups.NodeClosedPicture = Nothing
        Me.GRD_Groups.NodeOpenPicture = Nothing
        Me.GRD_Groups.OutlineCol = -1
        Me.GRD_Groups.Rows = 2
        Me.GRD_Groups.ShowButtons = Global.C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_Groups.ShowSortPosition = Global.C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Groups.Size = New System.Drawing.Size(533, 184)
        Me.GRD_Groups.TabIndex = 6
        Me.GRD_Groups.TreeColor = System.Drawing.Color.DarkGray
        '
        'GRD_Fluid
        '
        Me.GRD_Fluid.Cols = 3
        Me.GRD_Fluid.ColumnInfo = "3,1,0,0,0,95,Columns:"
        Me.GRD_Fluid.ExtendLastCol = True
        Me.GRD_Fluid.FixedRows = 0
        Me.GRD_Fluid.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Fluid.HighLight = Global.C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_Fluid.Location = New System.Drawing.Point(20, 236)
        Me.GRD_Fluid.Name = "GRD_Fluid"
        Me.GRD_Fluid.NodeClosedPicture = Nothing
        Me.GRD_Fluid.NodeOpenPicture = Nothing
        Me.GRD_Fluid.OutlineCol = -1
        Me.GRD_Fluid.Rows = 3
        Me.GRD_Fluid.ShowSortPosition = Global.C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Fluid.Size = New System.Drawing.Size(533, 62)
        Me.GRD_Fluid.TabIndex = 8
        Me.GRD_Fluid.TreeColor = System.Drawing.Color.DarkGray
        Me.GRD_Fluid.Visible = False
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SameAsParent.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SameAsParent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(20, 308)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(115, 23)
        Me.BTN_SameAsParent.TabIndex = 1
        Me.BTN_SameAsParent.Text = "Use Same As Parent"
        Me.BTN_SameAsParent.UseVisualStyleBackColor = False
        '
        'LBL_Fluid
        '
        Me.LBL_Fluid.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Fluid.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Fluid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Fluid.Location = New System.Drawing.Point(20, 220)
        Me.LBL_Fluid.Name = "LBL_Fluid"
        Me.LBL_Fluid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Fluid.Size = New System.Drawing.Size(493, 20)
        Me.LBL_Fluid.TabIndex = 7
        Me.LBL_Fluid.Text = "Fluid Properties for Group:"
        '
        'LBL_Groups
        '
        Me.LBL_Groups.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Groups.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Groups.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Groups.Location = New System.Drawing.Point(20, 12)
        Me.LBL_Groups.Name = "LBL_Groups"
        Me.LBL_Groups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Groups.Size = New System.Drawing.Size(108, 20)
        Me.LBL_Groups.TabIndex = 0
        Me.LBL_Groups.Text = "G&roups:"
        '
        'FluidGroupForm
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(591, 345)
        Me.Controls.Add(Me.BTN_GroupManager)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.GRD_Groups)
        Me.Controls.Add(Me.GRD_Fluid)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.LBL_Fluid)
        Me.Controls.Add(Me.LBL_Groups)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FluidGroupForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Fluid Groups"
        CType(Me.GRD_Groups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_Fluid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
