<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ApplySuggestedPumpDataForm
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents BTN_Apply As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents CHK_Database As System.Windows.Forms.CheckBox
    Public WithEvents CHK_Model As System.Windows.Forms.CheckBox
    Public WithEvents BTN_SelectAll_PumpsForDB As System.Windows.Forms.Button
    Public WithEvents BTN_None_PumpsForDB As System.Windows.Forms.Button
    Public WithEvents LST_SuggestedPumpsForDatabase As RENVEVIACheckedListBox
    Public WithEvents CMB_Database As AFTComboBox
    Public WithEvents LBL_SuggestForDB As System.Windows.Forms.Label
    Public WithEvents LBL_SelectDatabase As System.Windows.Forms.Label
    Public WithEvents FRM_Database As System.Windows.Forms.GroupBox
    Public WithEvents BTN_SelectAll_PumpsInModel As System.Windows.Forms.Button
    Public WithEvents BTN_None_PumpsInModel As System.Windows.Forms.Button
    Public WithEvents LST_SuggestedPumps As AFTListBox
    Public WithEvents LST_PumpsInModel As RENVEVIACheckedListBox
    Public WithEvents LBL_ChangePump As System.Windows.Forms.Label
    Public WithEvents LBL_JctsInModel As System.Windows.Forms.Label
    Public WithEvents LBL_SuggestedPumps As System.Windows.Forms.Label
    Public WithEvents FRM_Model As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_Apply = New System.Windows.Forms.Button
        Me.BTN_OK = New System.Windows.Forms.Button
        Me.CHK_Database = New System.Windows.Forms.CheckBox
        Me.CHK_Model = New System.Windows.Forms.CheckBox
        Me.FRM_Database = New System.Windows.Forms.GroupBox
        Me.BTN_SelectAll_PumpsForDB = New System.Windows.Forms.Button
        Me.BTN_None_PumpsForDB = New System.Windows.Forms.Button
        Me.LST_SuggestedPumpsForDatabase = New RENVEVIACheckedListBox
        Me.CMB_Database = New AFTComboBox
        Me.LBL_SuggestForDB = New System.Windows.Forms.Label
        Me.LBL_SelectDatabase = New System.Windows.Forms.Label
        Me.FRM_Model = New System.Windows.Forms.GroupBox
        Me.BTN_SelectAll_PumpsInModel = New System.Windows.Forms.Button
        Me.BTN_None_PumpsInModel = New System.Windows.Forms.Button
        Me.LST_SuggestedPumps = New AFTListBox
        Me.LST_PumpsInModel = New RENVEVIACheckedListBox
        Me.LBL_ChangePump = New System.Windows.Forms.Label
        Me.LBL_JctsInModel = New System.Windows.Forms.Label
        Me.LBL_SuggestedPumps = New System.Windows.Forms.Label
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.FRM_Database.SuspendLayout()
        Me.FRM_Model.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_Apply
        '
        Me.BTN_Apply.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Apply.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Apply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Apply.Image = My.Resources.Resources.aft16_pump_apply
        Me.BTN_Apply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Apply.Location = New System.Drawing.Point(690, 307)
        Me.BTN_Apply.Name = "BTN_Apply"
        Me.BTN_Apply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Apply.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Apply.TabIndex = 6
        Me.BTN_Apply.Text = "A&pply"
        Me.BTN_Apply.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(490, 307)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
        Me.BTN_OK.TabIndex = 4
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'CHK_Database
        '
        Me.CHK_Database.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_Database.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_Database.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_Database.Location = New System.Drawing.Point(512, 15)
        Me.CHK_Database.Name = "CHK_Database"
        Me.CHK_Database.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_Database.Size = New System.Drawing.Size(107, 18)
        Me.CHK_Database.TabIndex = 2
        Me.CHK_Database.Text = "Add to &Database"
        Me.CHK_Database.UseVisualStyleBackColor = False
        '
        'CHK_Model
        '
        Me.CHK_Model.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_Model.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_Model.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_Model.Location = New System.Drawing.Point(30, 15)
        Me.CHK_Model.Name = "CHK_Model"
        Me.CHK_Model.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_Model.Size = New System.Drawing.Size(173, 19)
        Me.CHK_Model.TabIndex = 0
        Me.CHK_Model.Text = "&Change Junctions to Use Data"
        Me.CHK_Model.UseVisualStyleBackColor = False
        '
        'FRM_Database
        '
        Me.FRM_Database.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Database.Controls.Add(Me.BTN_SelectAll_PumpsForDB)
        Me.FRM_Database.Controls.Add(Me.BTN_None_PumpsForDB)
        Me.FRM_Database.Controls.Add(Me.LST_SuggestedPumpsForDatabase)
        Me.FRM_Database.Controls.Add(Me.CMB_Database)
        Me.FRM_Database.Controls.Add(Me.LBL_SuggestForDB)
        Me.FRM_Database.Controls.Add(Me.LBL_SelectDatabase)
        Me.FRM_Database.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Database.Location = New System.Drawing.Point(498, 17)
        Me.FRM_Database.Name = "FRM_Database"
        Me.FRM_Database.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Database.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Database.Size = New System.Drawing.Size(281, 281)
        Me.FRM_Database.TabIndex = 3
        Me.FRM_Database.TabStop = False
        '
        'BTN_SelectAll_PumpsForDB
        '
        Me.BTN_SelectAll_PumpsForDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectAll_PumpsForDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectAll_PumpsForDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectAll_PumpsForDB.Location = New System.Drawing.Point(186, 223)
        Me.BTN_SelectAll_PumpsForDB.Name = "BTN_SelectAll_PumpsForDB"
        Me.BTN_SelectAll_PumpsForDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectAll_PumpsForDB.Size = New System.Drawing.Size(41, 22)
        Me.BTN_SelectAll_PumpsForDB.TabIndex = 2
        Me.BTN_SelectAll_PumpsForDB.Text = "A&ll"
        Me.BTN_SelectAll_PumpsForDB.UseVisualStyleBackColor = False
        '
        'BTN_None_PumpsForDB
        '
        Me.BTN_None_PumpsForDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_None_PumpsForDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_None_PumpsForDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_None_PumpsForDB.Location = New System.Drawing.Point(226, 223)
        Me.BTN_None_PumpsForDB.Name = "BTN_None_PumpsForDB"
        Me.BTN_None_PumpsForDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_None_PumpsForDB.Size = New System.Drawing.Size(41, 22)
        Me.BTN_None_PumpsForDB.TabIndex = 3
        Me.BTN_None_PumpsForDB.Text = "N&one"
        Me.BTN_None_PumpsForDB.UseVisualStyleBackColor = False
        '
        'LST_SuggestedPumpsForDatabase
        '
        Me.LST_SuggestedPumpsForDatabase.BackColor = System.Drawing.SystemColors.Window
        Me.LST_SuggestedPumpsForDatabase.CheckOnClick = True
        Me.LST_SuggestedPumpsForDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_SuggestedPumpsForDatabase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_SuggestedPumpsForDatabase.Location = New System.Drawing.Point(16, 48)
        Me.LST_SuggestedPumpsForDatabase.Name = "LST_SuggestedPumpsForDatabase"
        Me.LST_SuggestedPumpsForDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_SuggestedPumpsForDatabase.SelectedIndexLast = 0
        Me.LST_SuggestedPumpsForDatabase.Size = New System.Drawing.Size(248, 169)
        Me.LST_SuggestedPumpsForDatabase.TabIndex = 1
        '
        'CMB_Database
        '
        Me.CMB_Database.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Database.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Database.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Database.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Database.Location = New System.Drawing.Point(16, 249)
        Me.CMB_Database.Name = "CMB_Database"
        Me.CMB_Database.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Database.Size = New System.Drawing.Size(248, 21)
        Me.CMB_Database.TabIndex = 5
        '
        'LBL_SuggestForDB
        '
        Me.LBL_SuggestForDB.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SuggestForDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SuggestForDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SuggestForDB.Location = New System.Drawing.Point(16, 32)
        Me.LBL_SuggestForDB.Name = "LBL_SuggestForDB"
        Me.LBL_SuggestForDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SuggestForDB.Size = New System.Drawing.Size(189, 19)
        Me.LBL_SuggestForDB.TabIndex = 0
        Me.LBL_SuggestForDB.Text = "Suggested &Pumps:"
        '
        'LBL_SelectDatabase
        '
        Me.LBL_SelectDatabase.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SelectDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SelectDatabase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SelectDatabase.Location = New System.Drawing.Point(16, 233)
        Me.LBL_SelectDatabase.Name = "LBL_SelectDatabase"
        Me.LBL_SelectDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SelectDatabase.Size = New System.Drawing.Size(167, 19)
        Me.LBL_SelectDatabase.TabIndex = 4
        Me.LBL_SelectDatabase.Text = "Select Data&base:"
        '
        'FRM_Model
        '
        Me.FRM_Model.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Model.Controls.Add(Me.BTN_SelectAll_PumpsInModel)
        Me.FRM_Model.Controls.Add(Me.BTN_None_PumpsInModel)
        Me.FRM_Model.Controls.Add(Me.LST_SuggestedPumps)
        Me.FRM_Model.Controls.Add(Me.LST_PumpsInModel)
        Me.FRM_Model.Controls.Add(Me.LBL_ChangePump)
        Me.FRM_Model.Controls.Add(Me.LBL_JctsInModel)
        Me.FRM_Model.Controls.Add(Me.LBL_SuggestedPumps)
        Me.FRM_Model.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Model.Location = New System.Drawing.Point(16, 17)
        Me.FRM_Model.Name = "FRM_Model"
        Me.FRM_Model.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Model.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Model.Size = New System.Drawing.Size(473, 281)
        Me.FRM_Model.TabIndex = 1
        Me.FRM_Model.TabStop = False
        '
        'BTN_SelectAll_PumpsInModel
        '
        Me.BTN_SelectAll_PumpsInModel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectAll_PumpsInModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectAll_PumpsInModel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectAll_PumpsInModel.Location = New System.Drawing.Point(378, 223)
        Me.BTN_SelectAll_PumpsInModel.Name = "BTN_SelectAll_PumpsInModel"
        Me.BTN_SelectAll_PumpsInModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectAll_PumpsInModel.Size = New System.Drawing.Size(41, 22)
        Me.BTN_SelectAll_PumpsInModel.TabIndex = 4
        Me.BTN_SelectAll_PumpsInModel.Text = "&All"
        Me.BTN_SelectAll_PumpsInModel.UseVisualStyleBackColor = False
        '
        'BTN_None_PumpsInModel
        '
        Me.BTN_None_PumpsInModel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_None_PumpsInModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_None_PumpsInModel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_None_PumpsInModel.Location = New System.Drawing.Point(418, 223)
        Me.BTN_None_PumpsInModel.Name = "BTN_None_PumpsInModel"
        Me.BTN_None_PumpsInModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_None_PumpsInModel.Size = New System.Drawing.Size(41, 22)
        Me.BTN_None_PumpsInModel.TabIndex = 5
        Me.BTN_None_PumpsInModel.Text = "&None"
        Me.BTN_None_PumpsInModel.UseVisualStyleBackColor = False
        '
        'LST_SuggestedPumps
        '
        Me.LST_SuggestedPumps.BackColor = System.Drawing.SystemColors.Window
        Me.LST_SuggestedPumps.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_SuggestedPumps.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_SuggestedPumps.Location = New System.Drawing.Point(16, 48)
        Me.LST_SuggestedPumps.Name = "LST_SuggestedPumps"
        Me.LST_SuggestedPumps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_SuggestedPumps.SelectedIndexLast = 0
        Me.LST_SuggestedPumps.Size = New System.Drawing.Size(248, 173)
        Me.LST_SuggestedPumps.TabIndex = 1
        '
        'LST_PumpsInModel
        '
        Me.LST_PumpsInModel.BackColor = System.Drawing.SystemColors.Window
        Me.LST_PumpsInModel.CheckOnClick = True
        Me.LST_PumpsInModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_PumpsInModel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_PumpsInModel.Location = New System.Drawing.Point(271, 48)
        Me.LST_PumpsInModel.Name = "LST_PumpsInModel"
        Me.LST_PumpsInModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_PumpsInModel.SelectedIndexLast = 0
        Me.LST_PumpsInModel.Size = New System.Drawing.Size(186, 169)
        Me.LST_PumpsInModel.TabIndex = 3
        '
        'LBL_ChangePump
        '
        Me.LBL_ChangePump.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ChangePump.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ChangePump.ForeColor = System.Drawing.Color.Blue
        Me.LBL_ChangePump.Location = New System.Drawing.Point(16, 247)
        Me.LBL_ChangePump.Name = "LBL_ChangePump"
        Me.LBL_ChangePump.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ChangePump.Size = New System.Drawing.Size(403, 19)
        Me.LBL_ChangePump.TabIndex = 6
        Me.LBL_ChangePump.Text = "This will change selected pump junctions in model to use suggested pump data."
        '
        'LBL_JctsInModel
        '
        Me.LBL_JctsInModel.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_JctsInModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctsInModel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_JctsInModel.Location = New System.Drawing.Point(272, 32)
        Me.LBL_JctsInModel.Name = "LBL_JctsInModel"
        Me.LBL_JctsInModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_JctsInModel.Size = New System.Drawing.Size(171, 14)
        Me.LBL_JctsInModel.TabIndex = 2
        Me.LBL_JctsInModel.Text = "Pump &Junctions in Model:"
        '
        'LBL_SuggestedPumps
        '
        Me.LBL_SuggestedPumps.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SuggestedPumps.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SuggestedPumps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SuggestedPumps.Location = New System.Drawing.Point(16, 32)
        Me.LBL_SuggestedPumps.Name = "LBL_SuggestedPumps"
        Me.LBL_SuggestedPumps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SuggestedPumps.Size = New System.Drawing.Size(189, 19)
        Me.LBL_SuggestedPumps.TabIndex = 0
        Me.LBL_SuggestedPumps.Text = "&Suggested Pumps:"
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(590, 307)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 5
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'ApplySuggestedPumpDataForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(794, 341)
        Me.Controls.Add(Me.BTN_Apply)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.CHK_Database)
        Me.Controls.Add(Me.CHK_Model)
        Me.Controls.Add(Me.FRM_Database)
        Me.Controls.Add(Me.FRM_Model)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ApplySuggestedPumpDataForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Apply Pump Data"
        Me.FRM_Database.ResumeLayout(False)
        Me.FRM_Model.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
