<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphCustomizationForm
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
		Me.BTN_Close = New System.Windows.Forms.Button()
		Me.TXT_Title = New System.Windows.Forms.TextBox()
		Me.TXT_XAxis_Title = New System.Windows.Forms.TextBox()
		Me.TXT_PrimaryYAxis_Title = New System.Windows.Forms.TextBox()
		Me.LBL_Title = New System.Windows.Forms.Label()
		Me.LBL_XAxis_Title = New System.Windows.Forms.Label()
		Me.LBL_PrimaryYAxis_Title = New System.Windows.Forms.Label()
		Me.CHK_XAxis_AutoScale = New System.Windows.Forms.CheckBox()
		Me.CHK_PrimaryYAxis_AutoScale = New System.Windows.Forms.CheckBox()
		Me.LBL_XAxis_Bounds = New System.Windows.Forms.Label()
		Me.LBL_PrimaryYAxis_Bounds = New System.Windows.Forms.Label()
		Me.TXT_XAxis_Minimum = New System.Windows.Forms.TextBox()
		Me.TXT_PrimaryYAxis_Minimum = New System.Windows.Forms.TextBox()
		Me.TXT_XAxis_Maximum = New System.Windows.Forms.TextBox()
		Me.TXT_PrimaryYAxis_Maximum = New System.Windows.Forms.TextBox()
		Me.LBL_Minimum = New System.Windows.Forms.Label()
		Me.LBL_Maximum = New System.Windows.Forms.Label()
		Me.LBL_AutoScale = New System.Windows.Forms.Label()
		Me.GBX_Axes = New System.Windows.Forms.GroupBox()
		Me.CHK_SecondaryYAxis_AutoScale = New System.Windows.Forms.CheckBox()
		Me.TXT_SecondaryYAxis_Major = New System.Windows.Forms.TextBox()
		Me.LBL_Markers = New System.Windows.Forms.Label()
		Me.LBL_MarkerSize = New System.Windows.Forms.Label()
		Me.LBL_SecondaryYAxis_MarkerSize = New System.Windows.Forms.Label()
		Me.LBL_PrimaryYAxis_MarkerSize = New System.Windows.Forms.Label()
		Me.TB_SecondaryYAxis_MarkerSize = New CodeBase.RENVEVIATrackBar()
		Me.TB_PrimaryYAxis_MarkerSize = New CodeBase.RENVEVIATrackBar()
		Me.LBL_MarkerStyle = New System.Windows.Forms.Label()
		Me.CMB_SecondaryYAxis_MarkerStyle = New CodeBase.AFTComboBox()
		Me.CMB_PrimaryYAxis_MarkerStyle = New CodeBase.AFTComboBox()
		Me.BTN_SecondaryYAxis_Color = New System.Windows.Forms.Button()
		Me.BTN_PrimaryYAxis_Color = New System.Windows.Forms.Button()
		Me.LBL_SecondaryYAxis_Bounds = New System.Windows.Forms.Label()
		Me.TXT_SecondaryYAxis_Minimum = New System.Windows.Forms.TextBox()
		Me.TXT_SecondaryYAxis_Maximum = New System.Windows.Forms.TextBox()
		Me.LBL_Major = New System.Windows.Forms.Label()
		Me.TXT_PrimaryYAxis_Major = New System.Windows.Forms.TextBox()
		Me.TXT_XAxis_Major = New System.Windows.Forms.TextBox()
		Me.GBX_Labels = New System.Windows.Forms.GroupBox()
		Me.LBL_SecondaryYAxis_Title_FontSize = New System.Windows.Forms.Label()
		Me.TB_SecondaryYAxis_Title_FontSize = New CodeBase.RENVEVIATrackBar()
		Me.TXT_SecondaryYAxis_Title = New System.Windows.Forms.TextBox()
		Me.LBL_SecondaryYAxis_Title = New System.Windows.Forms.Label()
		Me.LBL_Font = New System.Windows.Forms.Label()
		Me.BTN_SelectFont = New System.Windows.Forms.Button()
		Me.LBL_FontSize = New System.Windows.Forms.Label()
		Me.LBL_Text = New System.Windows.Forms.Label()
		Me.LBL_PrimaryYAxis_Title_FontSize = New System.Windows.Forms.Label()
		Me.LBL_XAxis_Title_FontSize = New System.Windows.Forms.Label()
		Me.LBL_Title_FontSize = New System.Windows.Forms.Label()
		Me.TB_PrimaryYAxis_Title_FontSize = New CodeBase.RENVEVIATrackBar()
		Me.TB_Title_FontSize = New CodeBase.RENVEVIATrackBar()
		Me.TB_XAxis_Title_FontSize = New CodeBase.RENVEVIATrackBar()
		Me.BTN_ResetToDefaults = New System.Windows.Forms.Button()
		Me.CHK_YAxis_AutoScale = New System.Windows.Forms.CheckBox()
		Me.GBX_Axes.SuspendLayout()
		Me.GBX_Labels.SuspendLayout()
		Me.SuspendLayout()
		'
		'BTN_Close
		'
		Me.BTN_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BTN_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.BTN_Close.Location = New System.Drawing.Point(459, 331)
		Me.BTN_Close.Name = "BTN_Close"
		Me.BTN_Close.Size = New System.Drawing.Size(97, 23)
		Me.BTN_Close.TabIndex = 0
		Me.BTN_Close.TabStop = False
		Me.BTN_Close.Text = "Close"
		Me.BTN_Close.UseVisualStyleBackColor = True
		'
		'TXT_Title
		'
		Me.TXT_Title.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TXT_Title.Location = New System.Drawing.Point(62, 32)
		Me.TXT_Title.Name = "TXT_Title"
		Me.TXT_Title.Size = New System.Drawing.Size(374, 20)
		Me.TXT_Title.TabIndex = 1
		'
		'TXT_XAxis_Title
		'
		Me.TXT_XAxis_Title.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TXT_XAxis_Title.Location = New System.Drawing.Point(62, 60)
		Me.TXT_XAxis_Title.Name = "TXT_XAxis_Title"
		Me.TXT_XAxis_Title.Size = New System.Drawing.Size(374, 20)
		Me.TXT_XAxis_Title.TabIndex = 2
		'
		'TXT_PrimaryYAxis_Title
		'
		Me.TXT_PrimaryYAxis_Title.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TXT_PrimaryYAxis_Title.Location = New System.Drawing.Point(62, 88)
		Me.TXT_PrimaryYAxis_Title.Name = "TXT_PrimaryYAxis_Title"
		Me.TXT_PrimaryYAxis_Title.Size = New System.Drawing.Size(374, 20)
		Me.TXT_PrimaryYAxis_Title.TabIndex = 3
		'
		'LBL_Title
		'
		Me.LBL_Title.AutoSize = True
		Me.LBL_Title.Location = New System.Drawing.Point(29, 34)
		Me.LBL_Title.Name = "LBL_Title"
		Me.LBL_Title.Size = New System.Drawing.Size(30, 13)
		Me.LBL_Title.TabIndex = 0
		Me.LBL_Title.Text = "Title:"
		'
		'LBL_XAxis_Title
		'
		Me.LBL_XAxis_Title.AutoSize = True
		Me.LBL_XAxis_Title.Location = New System.Drawing.Point(20, 62)
		Me.LBL_XAxis_Title.Name = "LBL_XAxis_Title"
		Me.LBL_XAxis_Title.Size = New System.Drawing.Size(39, 13)
		Me.LBL_XAxis_Title.TabIndex = 0
		Me.LBL_XAxis_Title.Text = "X-Axis:"
		'
		'LBL_PrimaryYAxis_Title
		'
		Me.LBL_PrimaryYAxis_Title.AutoSize = True
		Me.LBL_PrimaryYAxis_Title.Location = New System.Drawing.Point(11, 90)
		Me.LBL_PrimaryYAxis_Title.Name = "LBL_PrimaryYAxis_Title"
		Me.LBL_PrimaryYAxis_Title.Size = New System.Drawing.Size(48, 13)
		Me.LBL_PrimaryYAxis_Title.TabIndex = 0
		Me.LBL_PrimaryYAxis_Title.Text = "Y-Axis 1:"
		'
		'CHK_XAxis_AutoScale
		'
		Me.CHK_XAxis_AutoScale.AutoSize = True
		Me.CHK_XAxis_AutoScale.Location = New System.Drawing.Point(75, 38)
		Me.CHK_XAxis_AutoScale.Name = "CHK_XAxis_AutoScale"
		Me.CHK_XAxis_AutoScale.Size = New System.Drawing.Size(15, 14)
		Me.CHK_XAxis_AutoScale.TabIndex = 4
		Me.CHK_XAxis_AutoScale.UseVisualStyleBackColor = True
		'
		'CHK_PrimaryYAxis_AutoScale
		'
		Me.CHK_PrimaryYAxis_AutoScale.AutoSize = True
		Me.CHK_PrimaryYAxis_AutoScale.Location = New System.Drawing.Point(75, 63)
		Me.CHK_PrimaryYAxis_AutoScale.Name = "CHK_PrimaryYAxis_AutoScale"
		Me.CHK_PrimaryYAxis_AutoScale.Size = New System.Drawing.Size(15, 14)
		Me.CHK_PrimaryYAxis_AutoScale.TabIndex = 8
		Me.CHK_PrimaryYAxis_AutoScale.UseVisualStyleBackColor = True
		'
		'LBL_XAxis_Bounds
		'
		Me.LBL_XAxis_Bounds.AutoSize = True
		Me.LBL_XAxis_Bounds.Location = New System.Drawing.Point(20, 37)
		Me.LBL_XAxis_Bounds.Name = "LBL_XAxis_Bounds"
		Me.LBL_XAxis_Bounds.Size = New System.Drawing.Size(39, 13)
		Me.LBL_XAxis_Bounds.TabIndex = 0
		Me.LBL_XAxis_Bounds.Text = "X-Axis:"
		'
		'LBL_PrimaryYAxis_Bounds
		'
		Me.LBL_PrimaryYAxis_Bounds.AutoSize = True
		Me.LBL_PrimaryYAxis_Bounds.Location = New System.Drawing.Point(11, 64)
		Me.LBL_PrimaryYAxis_Bounds.Name = "LBL_PrimaryYAxis_Bounds"
		Me.LBL_PrimaryYAxis_Bounds.Size = New System.Drawing.Size(48, 13)
		Me.LBL_PrimaryYAxis_Bounds.TabIndex = 0
		Me.LBL_PrimaryYAxis_Bounds.Text = "Y-Axis 1:"
		'
		'TXT_XAxis_Minimum
		'
		Me.TXT_XAxis_Minimum.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_XAxis_Minimum.Location = New System.Drawing.Point(108, 34)
		Me.TXT_XAxis_Minimum.Name = "TXT_XAxis_Minimum"
		Me.TXT_XAxis_Minimum.Size = New System.Drawing.Size(61, 20)
		Me.TXT_XAxis_Minimum.TabIndex = 5
		'
		'TXT_PrimaryYAxis_Minimum
		'
		Me.TXT_PrimaryYAxis_Minimum.Location = New System.Drawing.Point(108, 60)
		Me.TXT_PrimaryYAxis_Minimum.Name = "TXT_PrimaryYAxis_Minimum"
		Me.TXT_PrimaryYAxis_Minimum.Size = New System.Drawing.Size(61, 20)
		Me.TXT_PrimaryYAxis_Minimum.TabIndex = 9
		'
		'TXT_XAxis_Maximum
		'
		Me.TXT_XAxis_Maximum.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_XAxis_Maximum.Location = New System.Drawing.Point(175, 34)
		Me.TXT_XAxis_Maximum.Name = "TXT_XAxis_Maximum"
		Me.TXT_XAxis_Maximum.Size = New System.Drawing.Size(61, 20)
		Me.TXT_XAxis_Maximum.TabIndex = 6
		'
		'TXT_PrimaryYAxis_Maximum
		'
		Me.TXT_PrimaryYAxis_Maximum.Location = New System.Drawing.Point(175, 60)
		Me.TXT_PrimaryYAxis_Maximum.Name = "TXT_PrimaryYAxis_Maximum"
		Me.TXT_PrimaryYAxis_Maximum.Size = New System.Drawing.Size(61, 20)
		Me.TXT_PrimaryYAxis_Maximum.TabIndex = 10
		'
		'LBL_Minimum
		'
		Me.LBL_Minimum.AutoSize = True
		Me.LBL_Minimum.Location = New System.Drawing.Point(115, 16)
		Me.LBL_Minimum.Name = "LBL_Minimum"
		Me.LBL_Minimum.Size = New System.Drawing.Size(48, 13)
		Me.LBL_Minimum.TabIndex = 0
		Me.LBL_Minimum.Text = "Minimum"
		'
		'LBL_Maximum
		'
		Me.LBL_Maximum.AutoSize = True
		Me.LBL_Maximum.Location = New System.Drawing.Point(180, 16)
		Me.LBL_Maximum.Name = "LBL_Maximum"
		Me.LBL_Maximum.Size = New System.Drawing.Size(51, 13)
		Me.LBL_Maximum.TabIndex = 0
		Me.LBL_Maximum.Text = "Maximum"
		'
		'LBL_AutoScale
		'
		Me.LBL_AutoScale.AutoSize = True
		Me.LBL_AutoScale.Location = New System.Drawing.Point(67, 16)
		Me.LBL_AutoScale.Name = "LBL_AutoScale"
		Me.LBL_AutoScale.Size = New System.Drawing.Size(29, 13)
		Me.LBL_AutoScale.TabIndex = 0
		Me.LBL_AutoScale.Text = "Auto"
		'
		'GBX_Axes
		'
		Me.GBX_Axes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GBX_Axes.Controls.Add(Me.CHK_YAxis_AutoScale)
		Me.GBX_Axes.Controls.Add(Me.CHK_SecondaryYAxis_AutoScale)
		Me.GBX_Axes.Controls.Add(Me.TXT_SecondaryYAxis_Major)
		Me.GBX_Axes.Controls.Add(Me.LBL_Markers)
		Me.GBX_Axes.Controls.Add(Me.LBL_MarkerSize)
		Me.GBX_Axes.Controls.Add(Me.LBL_SecondaryYAxis_MarkerSize)
		Me.GBX_Axes.Controls.Add(Me.LBL_PrimaryYAxis_MarkerSize)
		Me.GBX_Axes.Controls.Add(Me.TB_SecondaryYAxis_MarkerSize)
		Me.GBX_Axes.Controls.Add(Me.TB_PrimaryYAxis_MarkerSize)
		Me.GBX_Axes.Controls.Add(Me.LBL_MarkerStyle)
		Me.GBX_Axes.Controls.Add(Me.CMB_SecondaryYAxis_MarkerStyle)
		Me.GBX_Axes.Controls.Add(Me.CMB_PrimaryYAxis_MarkerStyle)
		Me.GBX_Axes.Controls.Add(Me.BTN_SecondaryYAxis_Color)
		Me.GBX_Axes.Controls.Add(Me.BTN_PrimaryYAxis_Color)
		Me.GBX_Axes.Controls.Add(Me.LBL_SecondaryYAxis_Bounds)
		Me.GBX_Axes.Controls.Add(Me.TXT_SecondaryYAxis_Minimum)
		Me.GBX_Axes.Controls.Add(Me.TXT_SecondaryYAxis_Maximum)
		Me.GBX_Axes.Controls.Add(Me.LBL_Major)
		Me.GBX_Axes.Controls.Add(Me.TXT_PrimaryYAxis_Major)
		Me.GBX_Axes.Controls.Add(Me.TXT_XAxis_Major)
		Me.GBX_Axes.Controls.Add(Me.LBL_AutoScale)
		Me.GBX_Axes.Controls.Add(Me.CHK_XAxis_AutoScale)
		Me.GBX_Axes.Controls.Add(Me.CHK_PrimaryYAxis_AutoScale)
		Me.GBX_Axes.Controls.Add(Me.LBL_XAxis_Bounds)
		Me.GBX_Axes.Controls.Add(Me.LBL_PrimaryYAxis_Bounds)
		Me.GBX_Axes.Controls.Add(Me.TXT_XAxis_Minimum)
		Me.GBX_Axes.Controls.Add(Me.LBL_Maximum)
		Me.GBX_Axes.Controls.Add(Me.TXT_PrimaryYAxis_Minimum)
		Me.GBX_Axes.Controls.Add(Me.LBL_Minimum)
		Me.GBX_Axes.Controls.Add(Me.TXT_XAxis_Maximum)
		Me.GBX_Axes.Controls.Add(Me.TXT_PrimaryYAxis_Maximum)
		Me.GBX_Axes.Location = New System.Drawing.Point(12, 198)
		Me.GBX_Axes.Name = "GBX_Axes"
		Me.GBX_Axes.Size = New System.Drawing.Size(544, 121)
		Me.GBX_Axes.TabIndex = 0
		Me.GBX_Axes.TabStop = False
		Me.GBX_Axes.Text = "Axes"
		'
		'CHK_SecondaryYAxis_AutoScale
		'
		Me.CHK_SecondaryYAxis_AutoScale.AutoSize = True
		Me.CHK_SecondaryYAxis_AutoScale.Location = New System.Drawing.Point(75, 91)
		Me.CHK_SecondaryYAxis_AutoScale.Name = "CHK_SecondaryYAxis_AutoScale"
		Me.CHK_SecondaryYAxis_AutoScale.Size = New System.Drawing.Size(15, 14)
		Me.CHK_SecondaryYAxis_AutoScale.TabIndex = 28
		Me.CHK_SecondaryYAxis_AutoScale.UseVisualStyleBackColor = True
		'
		'TXT_SecondaryYAxis_Major
		'
		Me.TXT_SecondaryYAxis_Major.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_SecondaryYAxis_Major.Location = New System.Drawing.Point(242, 88)
		Me.TXT_SecondaryYAxis_Major.Name = "TXT_SecondaryYAxis_Major"
		Me.TXT_SecondaryYAxis_Major.Size = New System.Drawing.Size(61, 20)
		Me.TXT_SecondaryYAxis_Major.TabIndex = 27
		'
		'LBL_Markers
		'
		Me.LBL_Markers.AutoSize = True
		Me.LBL_Markers.Location = New System.Drawing.Point(410, 17)
		Me.LBL_Markers.Name = "LBL_Markers"
		Me.LBL_Markers.Size = New System.Drawing.Size(45, 13)
		Me.LBL_Markers.TabIndex = 26
		Me.LBL_Markers.Text = "Markers"
		'
		'LBL_MarkerSize
		'
		Me.LBL_MarkerSize.AutoSize = True
		Me.LBL_MarkerSize.Location = New System.Drawing.Point(419, 41)
		Me.LBL_MarkerSize.Name = "LBL_MarkerSize"
		Me.LBL_MarkerSize.Size = New System.Drawing.Size(27, 13)
		Me.LBL_MarkerSize.TabIndex = 25
		Me.LBL_MarkerSize.Text = "Size"
		'
		'LBL_SecondaryYAxis_MarkerSize
		'
		Me.LBL_SecondaryYAxis_MarkerSize.AutoSize = True
		Me.LBL_SecondaryYAxis_MarkerSize.Location = New System.Drawing.Point(452, 92)
		Me.LBL_SecondaryYAxis_MarkerSize.Name = "LBL_SecondaryYAxis_MarkerSize"
		Me.LBL_SecondaryYAxis_MarkerSize.Size = New System.Drawing.Size(19, 13)
		Me.LBL_SecondaryYAxis_MarkerSize.TabIndex = 24
		Me.LBL_SecondaryYAxis_MarkerSize.Text = "00"
		'
		'LBL_PrimaryYAxis_MarkerSize
		'
		Me.LBL_PrimaryYAxis_MarkerSize.AutoSize = True
		Me.LBL_PrimaryYAxis_MarkerSize.Location = New System.Drawing.Point(452, 63)
		Me.LBL_PrimaryYAxis_MarkerSize.Name = "LBL_PrimaryYAxis_MarkerSize"
		Me.LBL_PrimaryYAxis_MarkerSize.Size = New System.Drawing.Size(19, 13)
		Me.LBL_PrimaryYAxis_MarkerSize.TabIndex = 8
		Me.LBL_PrimaryYAxis_MarkerSize.Text = "00"
		'
		'TB_SecondaryYAxis_MarkerSize
		'
		Me.TB_SecondaryYAxis_MarkerSize.BackColor = System.Drawing.Color.Transparent
		Me.TB_SecondaryYAxis_MarkerSize.BorderRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_SecondaryYAxis_MarkerSize.ColorBarInner = System.Drawing.SystemColors.Control
		Me.TB_SecondaryYAxis_MarkerSize.ColorBarOuter = System.Drawing.SystemColors.Control
		Me.TB_SecondaryYAxis_MarkerSize.ColorBarPen = System.Drawing.SystemColors.ControlDark
		Me.TB_SecondaryYAxis_MarkerSize.ColorElapsedInner = System.Drawing.Color.LawnGreen
		Me.TB_SecondaryYAxis_MarkerSize.ColorElapsedOuter = System.Drawing.Color.LimeGreen
		Me.TB_SecondaryYAxis_MarkerSize.ColorScheme = CodeBase.RENVEVIATrackBar.ColorSchemes.RENVEVIAGreen
		Me.TB_SecondaryYAxis_MarkerSize.ColorThumbInner = System.Drawing.SystemColors.Control
		Me.TB_SecondaryYAxis_MarkerSize.ColorThumbOuter = System.Drawing.SystemColors.Control
		Me.TB_SecondaryYAxis_MarkerSize.ColorThumbPen = System.Drawing.SystemColors.ControlDark
		Me.TB_SecondaryYAxis_MarkerSize.LargeChange = CType(5UI, UInteger)
		Me.TB_SecondaryYAxis_MarkerSize.Location = New System.Drawing.Point(400, 88)
		Me.TB_SecondaryYAxis_MarkerSize.Maximum = 30
		Me.TB_SecondaryYAxis_MarkerSize.Minimum = 1
		Me.TB_SecondaryYAxis_MarkerSize.Name = "TB_SecondaryYAxis_MarkerSize"
		Me.TB_SecondaryYAxis_MarkerSize.Size = New System.Drawing.Size(50, 21)
		Me.TB_SecondaryYAxis_MarkerSize.SmallChange = CType(1UI, UInteger)
		Me.TB_SecondaryYAxis_MarkerSize.TabIndex = 23
		Me.TB_SecondaryYAxis_MarkerSize.TabStop = False
		Me.TB_SecondaryYAxis_MarkerSize.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_SecondaryYAxis_MarkerSize.ThumbSize = CType(8, Byte)
		Me.TB_SecondaryYAxis_MarkerSize.Value = 30
		'
		'TB_PrimaryYAxis_MarkerSize
		'
		Me.TB_PrimaryYAxis_MarkerSize.BackColor = System.Drawing.Color.Transparent
		Me.TB_PrimaryYAxis_MarkerSize.BorderRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_PrimaryYAxis_MarkerSize.ColorBarInner = System.Drawing.SystemColors.Control
		Me.TB_PrimaryYAxis_MarkerSize.ColorBarOuter = System.Drawing.SystemColors.Control
		Me.TB_PrimaryYAxis_MarkerSize.ColorBarPen = System.Drawing.SystemColors.ControlDark
		Me.TB_PrimaryYAxis_MarkerSize.ColorElapsedInner = System.Drawing.Color.LawnGreen
		Me.TB_PrimaryYAxis_MarkerSize.ColorElapsedOuter = System.Drawing.Color.LimeGreen
		Me.TB_PrimaryYAxis_MarkerSize.ColorScheme = CodeBase.RENVEVIATrackBar.ColorSchemes.RENVEVIAGreen
		Me.TB_PrimaryYAxis_MarkerSize.ColorThumbInner = System.Drawing.SystemColors.Control
		Me.TB_PrimaryYAxis_MarkerSize.ColorThumbOuter = System.Drawing.SystemColors.Control
		Me.TB_PrimaryYAxis_MarkerSize.ColorThumbPen = System.Drawing.SystemColors.ControlDark
		Me.TB_PrimaryYAxis_MarkerSize.LargeChange = CType(5UI, UInteger)
		Me.TB_PrimaryYAxis_MarkerSize.Location = New System.Drawing.Point(400, 59)
		Me.TB_PrimaryYAxis_MarkerSize.Maximum = 30
		Me.TB_PrimaryYAxis_MarkerSize.Minimum = 1
		Me.TB_PrimaryYAxis_MarkerSize.Name = "TB_PrimaryYAxis_MarkerSize"
		Me.TB_PrimaryYAxis_MarkerSize.Size = New System.Drawing.Size(50, 21)
		Me.TB_PrimaryYAxis_MarkerSize.SmallChange = CType(1UI, UInteger)
		Me.TB_PrimaryYAxis_MarkerSize.TabIndex = 8
		Me.TB_PrimaryYAxis_MarkerSize.TabStop = False
		Me.TB_PrimaryYAxis_MarkerSize.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_PrimaryYAxis_MarkerSize.ThumbSize = CType(8, Byte)
		Me.TB_PrimaryYAxis_MarkerSize.Value = 30
		'
		'LBL_MarkerStyle
		'
		Me.LBL_MarkerStyle.AutoSize = True
		Me.LBL_MarkerStyle.Location = New System.Drawing.Point(342, 42)
		Me.LBL_MarkerStyle.Name = "LBL_MarkerStyle"
		Me.LBL_MarkerStyle.Size = New System.Drawing.Size(30, 13)
		Me.LBL_MarkerStyle.TabIndex = 22
		Me.LBL_MarkerStyle.Text = "Style"
		'
		'CMB_SecondaryYAxis_MarkerStyle
		'
		Me.CMB_SecondaryYAxis_MarkerStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_SecondaryYAxis_MarkerStyle.FormattingEnabled = True
		Me.CMB_SecondaryYAxis_MarkerStyle.Location = New System.Drawing.Point(323, 88)
		Me.CMB_SecondaryYAxis_MarkerStyle.Name = "CMB_SecondaryYAxis_MarkerStyle"
		Me.CMB_SecondaryYAxis_MarkerStyle.Size = New System.Drawing.Size(69, 21)
		Me.CMB_SecondaryYAxis_MarkerStyle.TabIndex = 21
		'
		'CMB_PrimaryYAxis_MarkerStyle
		'
		Me.CMB_PrimaryYAxis_MarkerStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_PrimaryYAxis_MarkerStyle.FormattingEnabled = True
		Me.CMB_PrimaryYAxis_MarkerStyle.Location = New System.Drawing.Point(323, 60)
		Me.CMB_PrimaryYAxis_MarkerStyle.Name = "CMB_PrimaryYAxis_MarkerStyle"
		Me.CMB_PrimaryYAxis_MarkerStyle.Size = New System.Drawing.Size(69, 21)
		Me.CMB_PrimaryYAxis_MarkerStyle.TabIndex = 20
		'
		'BTN_SecondaryYAxis_Color
		'
		Me.BTN_SecondaryYAxis_Color.Location = New System.Drawing.Point(476, 85)
		Me.BTN_SecondaryYAxis_Color.Name = "BTN_SecondaryYAxis_Color"
		Me.BTN_SecondaryYAxis_Color.Size = New System.Drawing.Size(55, 23)
		Me.BTN_SecondaryYAxis_Color.TabIndex = 19
		Me.BTN_SecondaryYAxis_Color.Text = "Color..."
		Me.BTN_SecondaryYAxis_Color.UseVisualStyleBackColor = True
		'
		'BTN_PrimaryYAxis_Color
		'
		Me.BTN_PrimaryYAxis_Color.Location = New System.Drawing.Point(476, 57)
		Me.BTN_PrimaryYAxis_Color.Name = "BTN_PrimaryYAxis_Color"
		Me.BTN_PrimaryYAxis_Color.Size = New System.Drawing.Size(55, 23)
		Me.BTN_PrimaryYAxis_Color.TabIndex = 18
		Me.BTN_PrimaryYAxis_Color.Text = "Color..."
		Me.BTN_PrimaryYAxis_Color.UseVisualStyleBackColor = True
		'
		'LBL_SecondaryYAxis_Bounds
		'
		Me.LBL_SecondaryYAxis_Bounds.AutoSize = True
		Me.LBL_SecondaryYAxis_Bounds.Location = New System.Drawing.Point(11, 91)
		Me.LBL_SecondaryYAxis_Bounds.Name = "LBL_SecondaryYAxis_Bounds"
		Me.LBL_SecondaryYAxis_Bounds.Size = New System.Drawing.Size(48, 13)
		Me.LBL_SecondaryYAxis_Bounds.TabIndex = 12
		Me.LBL_SecondaryYAxis_Bounds.Text = "Y-Axis 2:"
		'
		'TXT_SecondaryYAxis_Minimum
		'
		Me.TXT_SecondaryYAxis_Minimum.Location = New System.Drawing.Point(108, 88)
		Me.TXT_SecondaryYAxis_Minimum.Name = "TXT_SecondaryYAxis_Minimum"
		Me.TXT_SecondaryYAxis_Minimum.Size = New System.Drawing.Size(61, 20)
		Me.TXT_SecondaryYAxis_Minimum.TabIndex = 14
		'
		'TXT_SecondaryYAxis_Maximum
		'
		Me.TXT_SecondaryYAxis_Maximum.Location = New System.Drawing.Point(175, 88)
		Me.TXT_SecondaryYAxis_Maximum.Name = "TXT_SecondaryYAxis_Maximum"
		Me.TXT_SecondaryYAxis_Maximum.Size = New System.Drawing.Size(61, 20)
		Me.TXT_SecondaryYAxis_Maximum.TabIndex = 15
		'
		'LBL_Major
		'
		Me.LBL_Major.AutoSize = True
		Me.LBL_Major.Location = New System.Drawing.Point(255, 16)
		Me.LBL_Major.Name = "LBL_Major"
		Me.LBL_Major.Size = New System.Drawing.Size(33, 13)
		Me.LBL_Major.TabIndex = 0
		Me.LBL_Major.Text = "Major"
		'
		'TXT_PrimaryYAxis_Major
		'
		Me.TXT_PrimaryYAxis_Major.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_PrimaryYAxis_Major.Location = New System.Drawing.Point(242, 60)
		Me.TXT_PrimaryYAxis_Major.Name = "TXT_PrimaryYAxis_Major"
		Me.TXT_PrimaryYAxis_Major.Size = New System.Drawing.Size(61, 20)
		Me.TXT_PrimaryYAxis_Major.TabIndex = 11
		'
		'TXT_XAxis_Major
		'
		Me.TXT_XAxis_Major.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_XAxis_Major.Location = New System.Drawing.Point(242, 34)
		Me.TXT_XAxis_Major.Name = "TXT_XAxis_Major"
		Me.TXT_XAxis_Major.Size = New System.Drawing.Size(61, 20)
		Me.TXT_XAxis_Major.TabIndex = 7
		'
		'GBX_Labels
		'
		Me.GBX_Labels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GBX_Labels.Controls.Add(Me.LBL_SecondaryYAxis_Title_FontSize)
		Me.GBX_Labels.Controls.Add(Me.TB_SecondaryYAxis_Title_FontSize)
		Me.GBX_Labels.Controls.Add(Me.TXT_SecondaryYAxis_Title)
		Me.GBX_Labels.Controls.Add(Me.LBL_SecondaryYAxis_Title)
		Me.GBX_Labels.Controls.Add(Me.LBL_Font)
		Me.GBX_Labels.Controls.Add(Me.BTN_SelectFont)
		Me.GBX_Labels.Controls.Add(Me.LBL_FontSize)
		Me.GBX_Labels.Controls.Add(Me.LBL_Text)
		Me.GBX_Labels.Controls.Add(Me.LBL_PrimaryYAxis_Title_FontSize)
		Me.GBX_Labels.Controls.Add(Me.LBL_XAxis_Title_FontSize)
		Me.GBX_Labels.Controls.Add(Me.LBL_Title_FontSize)
		Me.GBX_Labels.Controls.Add(Me.TB_PrimaryYAxis_Title_FontSize)
		Me.GBX_Labels.Controls.Add(Me.TXT_Title)
		Me.GBX_Labels.Controls.Add(Me.TB_Title_FontSize)
		Me.GBX_Labels.Controls.Add(Me.TB_XAxis_Title_FontSize)
		Me.GBX_Labels.Controls.Add(Me.TXT_XAxis_Title)
		Me.GBX_Labels.Controls.Add(Me.TXT_PrimaryYAxis_Title)
		Me.GBX_Labels.Controls.Add(Me.LBL_Title)
		Me.GBX_Labels.Controls.Add(Me.LBL_XAxis_Title)
		Me.GBX_Labels.Controls.Add(Me.LBL_PrimaryYAxis_Title)
		Me.GBX_Labels.Location = New System.Drawing.Point(12, 12)
		Me.GBX_Labels.Name = "GBX_Labels"
		Me.GBX_Labels.Size = New System.Drawing.Size(544, 180)
		Me.GBX_Labels.TabIndex = 0
		Me.GBX_Labels.TabStop = False
		Me.GBX_Labels.Text = "Labels"
		'
		'LBL_SecondaryYAxis_Title_FontSize
		'
		Me.LBL_SecondaryYAxis_Title_FontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.LBL_SecondaryYAxis_Title_FontSize.AutoSize = True
		Me.LBL_SecondaryYAxis_Title_FontSize.Location = New System.Drawing.Point(512, 119)
		Me.LBL_SecondaryYAxis_Title_FontSize.Name = "LBL_SecondaryYAxis_Title_FontSize"
		Me.LBL_SecondaryYAxis_Title_FontSize.Size = New System.Drawing.Size(19, 13)
		Me.LBL_SecondaryYAxis_Title_FontSize.TabIndex = 4
		Me.LBL_SecondaryYAxis_Title_FontSize.Text = "00"
		'
		'TB_SecondaryYAxis_Title_FontSize
		'
		Me.TB_SecondaryYAxis_Title_FontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TB_SecondaryYAxis_Title_FontSize.BackColor = System.Drawing.Color.Transparent
		Me.TB_SecondaryYAxis_Title_FontSize.BorderRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_SecondaryYAxis_Title_FontSize.ColorBarInner = System.Drawing.SystemColors.Control
		Me.TB_SecondaryYAxis_Title_FontSize.ColorBarOuter = System.Drawing.SystemColors.Control
		Me.TB_SecondaryYAxis_Title_FontSize.ColorBarPen = System.Drawing.SystemColors.ControlDark
		Me.TB_SecondaryYAxis_Title_FontSize.ColorElapsedInner = System.Drawing.Color.LawnGreen
		Me.TB_SecondaryYAxis_Title_FontSize.ColorElapsedOuter = System.Drawing.Color.LimeGreen
		Me.TB_SecondaryYAxis_Title_FontSize.ColorScheme = CodeBase.RENVEVIATrackBar.ColorSchemes.RENVEVIAGreen
		Me.TB_SecondaryYAxis_Title_FontSize.ColorThumbInner = System.Drawing.SystemColors.Control
		Me.TB_SecondaryYAxis_Title_FontSize.ColorThumbOuter = System.Drawing.SystemColors.Control
		Me.TB_SecondaryYAxis_Title_FontSize.ColorThumbPen = System.Drawing.SystemColors.ControlDark
		Me.TB_SecondaryYAxis_Title_FontSize.LargeChange = CType(5UI, UInteger)
		Me.TB_SecondaryYAxis_Title_FontSize.Location = New System.Drawing.Point(442, 115)
		Me.TB_SecondaryYAxis_Title_FontSize.Maximum = 64
		Me.TB_SecondaryYAxis_Title_FontSize.Minimum = 8
		Me.TB_SecondaryYAxis_Title_FontSize.Name = "TB_SecondaryYAxis_Title_FontSize"
		Me.TB_SecondaryYAxis_Title_FontSize.Size = New System.Drawing.Size(70, 21)
		Me.TB_SecondaryYAxis_Title_FontSize.SmallChange = CType(1UI, UInteger)
		Me.TB_SecondaryYAxis_Title_FontSize.TabIndex = 5
		Me.TB_SecondaryYAxis_Title_FontSize.TabStop = False
		Me.TB_SecondaryYAxis_Title_FontSize.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_SecondaryYAxis_Title_FontSize.ThumbSize = CType(8, Byte)
		'
		'TXT_SecondaryYAxis_Title
		'
		Me.TXT_SecondaryYAxis_Title.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TXT_SecondaryYAxis_Title.Location = New System.Drawing.Point(62, 116)
		Me.TXT_SecondaryYAxis_Title.Name = "TXT_SecondaryYAxis_Title"
		Me.TXT_SecondaryYAxis_Title.Size = New System.Drawing.Size(374, 20)
		Me.TXT_SecondaryYAxis_Title.TabIndex = 7
		'
		'LBL_SecondaryYAxis_Title
		'
		Me.LBL_SecondaryYAxis_Title.AutoSize = True
		Me.LBL_SecondaryYAxis_Title.Location = New System.Drawing.Point(11, 118)
		Me.LBL_SecondaryYAxis_Title.Name = "LBL_SecondaryYAxis_Title"
		Me.LBL_SecondaryYAxis_Title.Size = New System.Drawing.Size(48, 13)
		Me.LBL_SecondaryYAxis_Title.TabIndex = 6
		Me.LBL_SecondaryYAxis_Title.Text = "Y-Axis 2:"
		'
		'LBL_Font
		'
		Me.LBL_Font.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.LBL_Font.AutoSize = True
		Me.LBL_Font.Location = New System.Drawing.Point(29, 150)
		Me.LBL_Font.Name = "LBL_Font"
		Me.LBL_Font.Size = New System.Drawing.Size(31, 13)
		Me.LBL_Font.TabIndex = 0
		Me.LBL_Font.Text = "Font:"
		'
		'BTN_SelectFont
		'
		Me.BTN_SelectFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.BTN_SelectFont.Location = New System.Drawing.Point(62, 147)
		Me.BTN_SelectFont.Name = "BTN_SelectFont"
		Me.BTN_SelectFont.Size = New System.Drawing.Size(87, 21)
		Me.BTN_SelectFont.TabIndex = 0
		Me.BTN_SelectFont.TabStop = False
		Me.BTN_SelectFont.Text = "Select &Font..."
		Me.BTN_SelectFont.UseVisualStyleBackColor = True
		'
		'LBL_FontSize
		'
		Me.LBL_FontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.LBL_FontSize.AutoSize = True
		Me.LBL_FontSize.Location = New System.Drawing.Point(439, 16)
		Me.LBL_FontSize.Name = "LBL_FontSize"
		Me.LBL_FontSize.Size = New System.Drawing.Size(51, 13)
		Me.LBL_FontSize.TabIndex = 0
		Me.LBL_FontSize.Text = "Font Size"
		'
		'LBL_Text
		'
		Me.LBL_Text.AutoSize = True
		Me.LBL_Text.Location = New System.Drawing.Point(59, 16)
		Me.LBL_Text.Name = "LBL_Text"
		Me.LBL_Text.Size = New System.Drawing.Size(28, 13)
		Me.LBL_Text.TabIndex = 0
		Me.LBL_Text.Text = "Text"
		'
		'LBL_PrimaryYAxis_Title_FontSize
		'
		Me.LBL_PrimaryYAxis_Title_FontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.LBL_PrimaryYAxis_Title_FontSize.AutoSize = True
		Me.LBL_PrimaryYAxis_Title_FontSize.Location = New System.Drawing.Point(512, 91)
		Me.LBL_PrimaryYAxis_Title_FontSize.Name = "LBL_PrimaryYAxis_Title_FontSize"
		Me.LBL_PrimaryYAxis_Title_FontSize.Size = New System.Drawing.Size(19, 13)
		Me.LBL_PrimaryYAxis_Title_FontSize.TabIndex = 0
		Me.LBL_PrimaryYAxis_Title_FontSize.Text = "00"
		'
		'LBL_XAxis_Title_FontSize
		'
		Me.LBL_XAxis_Title_FontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.LBL_XAxis_Title_FontSize.AutoSize = True
		Me.LBL_XAxis_Title_FontSize.Location = New System.Drawing.Point(512, 63)
		Me.LBL_XAxis_Title_FontSize.Name = "LBL_XAxis_Title_FontSize"
		Me.LBL_XAxis_Title_FontSize.Size = New System.Drawing.Size(19, 13)
		Me.LBL_XAxis_Title_FontSize.TabIndex = 0
		Me.LBL_XAxis_Title_FontSize.Text = "00"
		'
		'LBL_Title_FontSize
		'
		Me.LBL_Title_FontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.LBL_Title_FontSize.AutoSize = True
		Me.LBL_Title_FontSize.Location = New System.Drawing.Point(512, 35)
		Me.LBL_Title_FontSize.Name = "LBL_Title_FontSize"
		Me.LBL_Title_FontSize.Size = New System.Drawing.Size(19, 13)
		Me.LBL_Title_FontSize.TabIndex = 0
		Me.LBL_Title_FontSize.Text = "00"
		'
		'TB_PrimaryYAxis_Title_FontSize
		'
		Me.TB_PrimaryYAxis_Title_FontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TB_PrimaryYAxis_Title_FontSize.BackColor = System.Drawing.Color.Transparent
		Me.TB_PrimaryYAxis_Title_FontSize.BorderRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_PrimaryYAxis_Title_FontSize.ColorBarInner = System.Drawing.SystemColors.Control
		Me.TB_PrimaryYAxis_Title_FontSize.ColorBarOuter = System.Drawing.SystemColors.Control
		Me.TB_PrimaryYAxis_Title_FontSize.ColorBarPen = System.Drawing.SystemColors.ControlDark
		Me.TB_PrimaryYAxis_Title_FontSize.ColorElapsedInner = System.Drawing.Color.LawnGreen
		Me.TB_PrimaryYAxis_Title_FontSize.ColorElapsedOuter = System.Drawing.Color.LimeGreen
		Me.TB_PrimaryYAxis_Title_FontSize.ColorScheme = CodeBase.RENVEVIATrackBar.ColorSchemes.RENVEVIAGreen
		Me.TB_PrimaryYAxis_Title_FontSize.ColorThumbInner = System.Drawing.SystemColors.Control
		Me.TB_PrimaryYAxis_Title_FontSize.ColorThumbOuter = System.Drawing.SystemColors.Control
		Me.TB_PrimaryYAxis_Title_FontSize.ColorThumbPen = System.Drawing.SystemColors.ControlDark
		Me.TB_PrimaryYAxis_Title_FontSize.LargeChange = CType(5UI, UInteger)
		Me.TB_PrimaryYAxis_Title_FontSize.Location = New System.Drawing.Point(442, 87)
		Me.TB_PrimaryYAxis_Title_FontSize.Maximum = 64
		Me.TB_PrimaryYAxis_Title_FontSize.Minimum = 8
		Me.TB_PrimaryYAxis_Title_FontSize.Name = "TB_PrimaryYAxis_Title_FontSize"
		Me.TB_PrimaryYAxis_Title_FontSize.Size = New System.Drawing.Size(70, 21)
		Me.TB_PrimaryYAxis_Title_FontSize.SmallChange = CType(1UI, UInteger)
		Me.TB_PrimaryYAxis_Title_FontSize.TabIndex = 0
		Me.TB_PrimaryYAxis_Title_FontSize.TabStop = False
		Me.TB_PrimaryYAxis_Title_FontSize.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_PrimaryYAxis_Title_FontSize.ThumbSize = CType(8, Byte)
		'
		'TB_Title_FontSize
		'
		Me.TB_Title_FontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TB_Title_FontSize.BackColor = System.Drawing.Color.Transparent
		Me.TB_Title_FontSize.BorderRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_Title_FontSize.ColorBarInner = System.Drawing.SystemColors.Control
		Me.TB_Title_FontSize.ColorBarOuter = System.Drawing.SystemColors.Control
		Me.TB_Title_FontSize.ColorBarPen = System.Drawing.SystemColors.ControlDark
		Me.TB_Title_FontSize.ColorElapsedInner = System.Drawing.Color.LawnGreen
		Me.TB_Title_FontSize.ColorElapsedOuter = System.Drawing.Color.LimeGreen
		Me.TB_Title_FontSize.ColorScheme = CodeBase.RENVEVIATrackBar.ColorSchemes.RENVEVIAGreen
		Me.TB_Title_FontSize.ColorThumbInner = System.Drawing.SystemColors.Control
		Me.TB_Title_FontSize.ColorThumbOuter = System.Drawing.SystemColors.Control
		Me.TB_Title_FontSize.ColorThumbPen = System.Drawing.SystemColors.ControlDark
		Me.TB_Title_FontSize.LargeChange = CType(5UI, UInteger)
		Me.TB_Title_FontSize.Location = New System.Drawing.Point(442, 31)
		Me.TB_Title_FontSize.Maximum = 64
		Me.TB_Title_FontSize.Minimum = 8
		Me.TB_Title_FontSize.Name = "TB_Title_FontSize"
		Me.TB_Title_FontSize.Size = New System.Drawing.Size(70, 21)
		Me.TB_Title_FontSize.SmallChange = CType(1UI, UInteger)
		Me.TB_Title_FontSize.TabIndex = 0
		Me.TB_Title_FontSize.TabStop = False
		Me.TB_Title_FontSize.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_Title_FontSize.ThumbSize = CType(8, Byte)
		'
		'TB_XAxis_Title_FontSize
		'
		Me.TB_XAxis_Title_FontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TB_XAxis_Title_FontSize.BackColor = System.Drawing.Color.Transparent
		Me.TB_XAxis_Title_FontSize.BorderRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_XAxis_Title_FontSize.ColorBarInner = System.Drawing.SystemColors.Control
		Me.TB_XAxis_Title_FontSize.ColorBarOuter = System.Drawing.SystemColors.Control
		Me.TB_XAxis_Title_FontSize.ColorBarPen = System.Drawing.SystemColors.ControlDark
		Me.TB_XAxis_Title_FontSize.ColorElapsedInner = System.Drawing.Color.LawnGreen
		Me.TB_XAxis_Title_FontSize.ColorElapsedOuter = System.Drawing.Color.LimeGreen
		Me.TB_XAxis_Title_FontSize.ColorScheme = CodeBase.RENVEVIATrackBar.ColorSchemes.RENVEVIAGreen
		Me.TB_XAxis_Title_FontSize.ColorThumbInner = System.Drawing.SystemColors.Control
		Me.TB_XAxis_Title_FontSize.ColorThumbOuter = System.Drawing.SystemColors.Control
		Me.TB_XAxis_Title_FontSize.ColorThumbPen = System.Drawing.SystemColors.ControlDark
		Me.TB_XAxis_Title_FontSize.LargeChange = CType(5UI, UInteger)
		Me.TB_XAxis_Title_FontSize.Location = New System.Drawing.Point(442, 59)
		Me.TB_XAxis_Title_FontSize.Maximum = 64
		Me.TB_XAxis_Title_FontSize.Minimum = 8
		Me.TB_XAxis_Title_FontSize.Name = "TB_XAxis_Title_FontSize"
		Me.TB_XAxis_Title_FontSize.Size = New System.Drawing.Size(70, 21)
		Me.TB_XAxis_Title_FontSize.SmallChange = CType(1UI, UInteger)
		Me.TB_XAxis_Title_FontSize.TabIndex = 0
		Me.TB_XAxis_Title_FontSize.TabStop = False
		Me.TB_XAxis_Title_FontSize.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
		Me.TB_XAxis_Title_FontSize.ThumbSize = CType(8, Byte)
		'
		'BTN_ResetToDefaults
		'
		Me.BTN_ResetToDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.BTN_ResetToDefaults.Location = New System.Drawing.Point(12, 331)
		Me.BTN_ResetToDefaults.Name = "BTN_ResetToDefaults"
		Me.BTN_ResetToDefaults.Size = New System.Drawing.Size(97, 23)
		Me.BTN_ResetToDefaults.TabIndex = 0
		Me.BTN_ResetToDefaults.TabStop = False
		Me.BTN_ResetToDefaults.Text = "Reset to &Defaults"
		Me.BTN_ResetToDefaults.UseVisualStyleBackColor = True
		'
		'CHK_YAxis_AutoScale
		'
		Me.CHK_YAxis_AutoScale.AutoSize = True
		Me.CHK_YAxis_AutoScale.Location = New System.Drawing.Point(75, 77)
		Me.CHK_YAxis_AutoScale.Name = "CHK_YAxis_AutoScale"
		Me.CHK_YAxis_AutoScale.Size = New System.Drawing.Size(15, 14)
		Me.CHK_YAxis_AutoScale.TabIndex = 29
		Me.CHK_YAxis_AutoScale.UseVisualStyleBackColor = True
		'
		'GraphCustomizationForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.CancelButton = Me.BTN_Close
		Me.ClientSize = New System.Drawing.Size(568, 367)
		Me.ControlBox = False
		Me.Controls.Add(Me.BTN_ResetToDefaults)
		Me.Controls.Add(Me.BTN_Close)
		Me.Controls.Add(Me.GBX_Labels)
		Me.Controls.Add(Me.GBX_Axes)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "GraphCustomizationForm"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Format Graph"
		Me.GBX_Axes.ResumeLayout(False)
		Me.GBX_Axes.PerformLayout()
		Me.GBX_Labels.ResumeLayout(False)
		Me.GBX_Labels.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents BTN_Close As System.Windows.Forms.Button
	Friend WithEvents TXT_Title As System.Windows.Forms.TextBox
	Friend WithEvents TXT_XAxis_Title As System.Windows.Forms.TextBox
	Friend WithEvents TXT_PrimaryYAxis_Title As System.Windows.Forms.TextBox
	Friend WithEvents LBL_Title As System.Windows.Forms.Label
	Friend WithEvents LBL_XAxis_Title As System.Windows.Forms.Label
	Friend WithEvents LBL_PrimaryYAxis_Title As System.Windows.Forms.Label
	Friend WithEvents CHK_XAxis_AutoScale As System.Windows.Forms.CheckBox
	Friend WithEvents CHK_PrimaryYAxis_AutoScale As System.Windows.Forms.CheckBox
	Friend WithEvents LBL_XAxis_Bounds As System.Windows.Forms.Label
	Friend WithEvents LBL_PrimaryYAxis_Bounds As System.Windows.Forms.Label
	Friend WithEvents TXT_XAxis_Minimum As System.Windows.Forms.TextBox
	Friend WithEvents TXT_PrimaryYAxis_Minimum As System.Windows.Forms.TextBox
	Friend WithEvents TXT_XAxis_Maximum As System.Windows.Forms.TextBox
	Friend WithEvents TXT_PrimaryYAxis_Maximum As System.Windows.Forms.TextBox
	Friend WithEvents LBL_Minimum As System.Windows.Forms.Label
	Friend WithEvents LBL_Maximum As System.Windows.Forms.Label
	Friend WithEvents LBL_AutoScale As System.Windows.Forms.Label
	Friend WithEvents GBX_Axes As System.Windows.Forms.GroupBox
	Friend WithEvents GBX_Labels As System.Windows.Forms.GroupBox
	Friend WithEvents BTN_ResetToDefaults As System.Windows.Forms.Button
	Friend WithEvents TB_Title_FontSize As CodeBase.RENVEVIATrackBar
	Friend WithEvents TB_XAxis_Title_FontSize As CodeBase.RENVEVIATrackBar
	Friend WithEvents TB_PrimaryYAxis_Title_FontSize As CodeBase.RENVEVIATrackBar
	Friend WithEvents LBL_PrimaryYAxis_Title_FontSize As System.Windows.Forms.Label
	Friend WithEvents LBL_XAxis_Title_FontSize As System.Windows.Forms.Label
	Friend WithEvents LBL_Title_FontSize As System.Windows.Forms.Label
	Friend WithEvents LBL_FontSize As System.Windows.Forms.Label
	Friend WithEvents LBL_Text As System.Windows.Forms.Label
	Friend WithEvents BTN_SelectFont As System.Windows.Forms.Button
	Friend WithEvents LBL_Font As System.Windows.Forms.Label
	Friend WithEvents TXT_PrimaryYAxis_Major As System.Windows.Forms.TextBox
	Friend WithEvents TXT_XAxis_Major As System.Windows.Forms.TextBox
	Friend WithEvents LBL_Major As System.Windows.Forms.Label
	Friend WithEvents LBL_SecondaryYAxis_Title_FontSize As System.Windows.Forms.Label
	Friend WithEvents TB_SecondaryYAxis_Title_FontSize As CodeBase.RENVEVIATrackBar
	Friend WithEvents TXT_SecondaryYAxis_Title As System.Windows.Forms.TextBox
	Friend WithEvents LBL_SecondaryYAxis_Title As System.Windows.Forms.Label
	Friend WithEvents LBL_SecondaryYAxis_Bounds As System.Windows.Forms.Label
	Friend WithEvents TXT_SecondaryYAxis_Minimum As System.Windows.Forms.TextBox
	Friend WithEvents TXT_SecondaryYAxis_Maximum As System.Windows.Forms.TextBox
	Friend WithEvents BTN_SecondaryYAxis_Color As System.Windows.Forms.Button
	Friend WithEvents BTN_PrimaryYAxis_Color As System.Windows.Forms.Button
	Friend WithEvents CMB_SecondaryYAxis_MarkerStyle As CodeBase.AFTComboBox
	Friend WithEvents CMB_PrimaryYAxis_MarkerStyle As CodeBase.AFTComboBox
	Friend WithEvents LBL_MarkerStyle As System.Windows.Forms.Label
	Friend WithEvents LBL_SecondaryYAxis_MarkerSize As System.Windows.Forms.Label
	Friend WithEvents LBL_PrimaryYAxis_MarkerSize As System.Windows.Forms.Label
	Friend WithEvents TB_SecondaryYAxis_MarkerSize As CodeBase.RENVEVIATrackBar
	Friend WithEvents TB_PrimaryYAxis_MarkerSize As CodeBase.RENVEVIATrackBar
	Friend WithEvents LBL_MarkerSize As System.Windows.Forms.Label
	Friend WithEvents LBL_Markers As System.Windows.Forms.Label
	Friend WithEvents CHK_SecondaryYAxis_AutoScale As System.Windows.Forms.CheckBox
	Friend WithEvents TXT_SecondaryYAxis_Major As System.Windows.Forms.TextBox
	Friend WithEvents CHK_YAxis_AutoScale As System.Windows.Forms.CheckBox
End Class
