<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardDatagraph1
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardDatagraph1))
		Me.Picture3 = New System.Windows.Forms.PictureBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.CBvaluesetalignment = New System.Windows.Forms.ComboBox()
		Me.CHKDg1overlay = New System.Windows.Forms.CheckBox()
		Me.CHKShowGraph1 = New System.Windows.Forms.CheckBox()
		Me.RBGraph1bar = New System.Windows.Forms.RadioButton()
		Me.RBgraph1line = New System.Windows.Forms.RadioButton()
		Me.CBcosttype1 = New System.Windows.Forms.ComboBox()
		Me.CHKgraphcum3 = New System.Windows.Forms.CheckBox()
		Me.CHKgraphcum2 = New System.Windows.Forms.CheckBox()
		Me.CHKgraphcum1 = New System.Windows.Forms.CheckBox()
		Me.CBcosttype2 = New System.Windows.Forms.ComboBox()
		Me.CBcosttype3 = New System.Windows.Forms.ComboBox()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.RBGraph1WideBar = New System.Windows.Forms.RadioButton()
		Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
		Me.NUD_Height1 = New System.Windows.Forms.NumericUpDown()
		Me.CBLineoorbarpattern1 = New System.Windows.Forms.ComboBox()
		Me.CBLineorpattern2 = New System.Windows.Forms.ComboBox()
		Me.CBLineorpattern3 = New System.Windows.Forms.ComboBox()
		Me.BTNColor1 = New System.Windows.Forms.Button()
		Me.BTNColor2 = New System.Windows.Forms.Button()
		Me.BTNColor3 = New System.Windows.Forms.Button()
		Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
		Me.WIZBACKBUTTON = New System.Windows.Forms.Button()
		Me.WIZNEXTBUTTON = New System.Windows.Forms.Button()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.GroupBox2 = New System.Windows.Forms.Panel()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.LBL_Height1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUD_Height1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'Picture3
		'
		Me.Picture3.BackColor = System.Drawing.Color.White
		Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture3.ErrorImage = Nothing
		Me.Picture3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Picture3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture3.Location = New System.Drawing.Point(90, 52)
		Me.Picture3.Name = "Picture3"
		Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture3.Size = New System.Drawing.Size(435, 280)
		Me.Picture3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.Picture3.TabIndex = 2
		Me.Picture3.TabStop = False
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Label4.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label4.Location = New System.Drawing.Point(390, 137)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(83, 18)
		Me.Label4.TabIndex = 20
		Me.Label4.Text = "Time period"
		'
		'CBvaluesetalignment
		'
		Me.CBvaluesetalignment.BackColor = System.Drawing.SystemColors.Window
		Me.CBvaluesetalignment.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CBvaluesetalignment.FormattingEnabled = True
		Me.CBvaluesetalignment.Items.AddRange(New Object() {"Daily", "Weekly", "Monthly", "Quarterly"})
		Me.CBvaluesetalignment.Location = New System.Drawing.Point(392, 160)
		Me.CBvaluesetalignment.Name = "CBvaluesetalignment"
		Me.CBvaluesetalignment.Size = New System.Drawing.Size(86, 23)
		Me.CBvaluesetalignment.TabIndex = 21
		Me.ToolTip1.SetToolTip(Me.CBvaluesetalignment, "The time period each plotted point covers: daily, weekly, monthly and so on.")
		'
		'CHKDg1overlay
		'
		Me.CHKDg1overlay.BackColor = System.Drawing.Color.Transparent
		Me.CHKDg1overlay.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKDg1overlay.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CHKDg1overlay.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHKDg1overlay.Location = New System.Drawing.Point(244, 157)
		Me.CHKDg1overlay.Name = "CHKDg1overlay"
		Me.CHKDg1overlay.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKDg1overlay.Size = New System.Drawing.Size(136, 28)
		Me.CHKDg1overlay.TabIndex = 22
		Me.CHKDg1overlay.Text = "Overlay  on schedule"
		Me.ToolTip1.SetToolTip(Me.CHKDg1overlay, "Overlay this graph on the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "presentation schedule.  If" & Global.Microsoft.VisualBasic.ChrW(13) _
		 & Global.Microsoft.VisualBasic.ChrW(10) & "selected the graph will overlay" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the schedule.  If not selected, the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "graph will " & _
		 "appear below the schedule.")
		Me.CHKDg1overlay.UseVisualStyleBackColor = False
		'
		'CHKShowGraph1
		'
		Me.CHKShowGraph1.BackColor = System.Drawing.Color.Transparent
		Me.CHKShowGraph1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKShowGraph1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.CHKShowGraph1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.CHKShowGraph1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.CHKShowGraph1.Location = New System.Drawing.Point(14, 348)
		Me.CHKShowGraph1.Name = "CHKShowGraph1"
		Me.CHKShowGraph1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKShowGraph1.Size = New System.Drawing.Size(181, 23)
		Me.CHKShowGraph1.TabIndex = 0
		Me.CHKShowGraph1.Text = "Show graph 1"
		Me.ToolTip1.SetToolTip(Me.CHKShowGraph1, "Show a graph on " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the schedule.")
		Me.CHKShowGraph1.UseVisualStyleBackColor = False
		'
		'RBGraph1bar
		'
		Me.RBGraph1bar.BackColor = System.Drawing.Color.Transparent
		Me.RBGraph1bar.Cursor = System.Windows.Forms.Cursors.Default
		Me.RBGraph1bar.Enabled = False
		Me.RBGraph1bar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.RBGraph1bar.ForeColor = System.Drawing.SystemColors.ControlText
		Me.RBGraph1bar.Location = New System.Drawing.Point(79, 160)
		Me.RBGraph1bar.Name = "RBGraph1bar"
		Me.RBGraph1bar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RBGraph1bar.Size = New System.Drawing.Size(43, 23)
		Me.RBGraph1bar.TabIndex = 16
		Me.RBGraph1bar.Tag = "Graph2Type"
		Me.RBGraph1bar.Text = "Bar"
		Me.ToolTip1.SetToolTip(Me.RBGraph1bar, "Choose if the graph is to be a bar graph.")
		Me.RBGraph1bar.UseVisualStyleBackColor = False
		'
		'RBgraph1line
		'
		Me.RBgraph1line.BackColor = System.Drawing.Color.Transparent
		Me.RBgraph1line.Cursor = System.Windows.Forms.Cursors.Default
		Me.RBgraph1line.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.RBgraph1line.ForeColor = System.Drawing.SystemColors.ControlText
		Me.RBgraph1line.Location = New System.Drawing.Point(17, 160)
		Me.RBgraph1line.Name = "RBgraph1line"
		Me.RBgraph1line.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RBgraph1line.Size = New System.Drawing.Size(52, 23)
		Me.RBgraph1line.TabIndex = 15
		Me.RBgraph1line.Text = "Line"
		Me.ToolTip1.SetToolTip(Me.RBgraph1line, "Choose if the graph is to be a line graph.")
		Me.RBgraph1line.UseVisualStyleBackColor = False
		'
		'CBcosttype1
		'
		Me.CBcosttype1.BackColor = System.Drawing.SystemColors.Window
		Me.CBcosttype1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBcosttype1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CBcosttype1.ForeColor = System.Drawing.Color.Black
		Me.CBcosttype1.ImeMode = System.Windows.Forms.ImeMode.On
		Me.CBcosttype1.Location = New System.Drawing.Point(11, 37)
		Me.CBcosttype1.Name = "CBcosttype1"
		Me.CBcosttype1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBcosttype1.Size = New System.Drawing.Size(170, 23)
		Me.CBcosttype1.TabIndex = 3
		Me.ToolTip1.SetToolTip(Me.CBcosttype1, "Choose a Microsoft Project numerical field to graph. Timescaled values will be us" & _
		"ed.")
		'
		'CHKgraphcum3
		'
		Me.CHKgraphcum3.BackColor = System.Drawing.Color.Transparent
		Me.CHKgraphcum3.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKgraphcum3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CHKgraphcum3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHKgraphcum3.Location = New System.Drawing.Point(187, 91)
		Me.CHKgraphcum3.Name = "CHKgraphcum3"
		Me.CHKgraphcum3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKgraphcum3.Size = New System.Drawing.Size(110, 19)
		Me.CHKgraphcum3.TabIndex = 12
		Me.CHKgraphcum3.Text = "Cumulative"
		Me.ToolTip1.SetToolTip(Me.CHKgraphcum3, "Choose whether this " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "field should be cumulative.")
		Me.CHKgraphcum3.UseVisualStyleBackColor = False
		'
		'CHKgraphcum2
		'
		Me.CHKgraphcum2.BackColor = System.Drawing.Color.Transparent
		Me.CHKgraphcum2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKgraphcum2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CHKgraphcum2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHKgraphcum2.Location = New System.Drawing.Point(187, 64)
		Me.CHKgraphcum2.Name = "CHKgraphcum2"
		Me.CHKgraphcum2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKgraphcum2.Size = New System.Drawing.Size(110, 19)
		Me.CHKgraphcum2.TabIndex = 8
		Me.CHKgraphcum2.Text = "Cumulative"
		Me.ToolTip1.SetToolTip(Me.CHKgraphcum2, "Choose whether this " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "field should be cumulative.")
		Me.CHKgraphcum2.UseVisualStyleBackColor = False
		'
		'CHKgraphcum1
		'
		Me.CHKgraphcum1.BackColor = System.Drawing.Color.Transparent
		Me.CHKgraphcum1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKgraphcum1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CHKgraphcum1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHKgraphcum1.Location = New System.Drawing.Point(187, 37)
		Me.CHKgraphcum1.Name = "CHKgraphcum1"
		Me.CHKgraphcum1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKgraphcum1.Size = New System.Drawing.Size(110, 19)
		Me.CHKgraphcum1.TabIndex = 4
		Me.CHKgraphcum1.Text = "Cumulative"
		Me.ToolTip1.SetToolTip(Me.CHKgraphcum1, "Choose whether this " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "field should be cumulative.")
		Me.CHKgraphcum1.UseVisualStyleBackColor = False
		'
		'CBcosttype2
		'
		Me.CBcosttype2.BackColor = System.Drawing.SystemColors.Window
		Me.CBcosttype2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBcosttype2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CBcosttype2.ForeColor = System.Drawing.Color.Black
		Me.CBcosttype2.Location = New System.Drawing.Point(11, 64)
		Me.CBcosttype2.Name = "CBcosttype2"
		Me.CBcosttype2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBcosttype2.Size = New System.Drawing.Size(170, 23)
		Me.CBcosttype2.TabIndex = 7
		Me.ToolTip1.SetToolTip(Me.CBcosttype2, "Choose a Microsoft Project numerical field to graph. Timescaled values will be us" & _
		"ed.")
		'
		'CBcosttype3
		'
		Me.CBcosttype3.BackColor = System.Drawing.SystemColors.Window
		Me.CBcosttype3.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBcosttype3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CBcosttype3.ForeColor = System.Drawing.Color.Black
		Me.CBcosttype3.Location = New System.Drawing.Point(11, 91)
		Me.CBcosttype3.Name = "CBcosttype3"
		Me.CBcosttype3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBcosttype3.Size = New System.Drawing.Size(170, 23)
		Me.CBcosttype3.TabIndex = 11
		Me.ToolTip1.SetToolTip(Me.CBcosttype3, "Choose a Microsoft Project numerical field to graph. Timescaled values will be us" & _
		"ed.")
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		'
		'RBGraph1WideBar
		'
		Me.RBGraph1WideBar.BackColor = System.Drawing.Color.Transparent
		Me.RBGraph1WideBar.Cursor = System.Windows.Forms.Cursors.Default
		Me.RBGraph1WideBar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.RBGraph1WideBar.ForeColor = System.Drawing.SystemColors.ControlText
		Me.RBGraph1WideBar.Location = New System.Drawing.Point(133, 160)
		Me.RBGraph1WideBar.Name = "RBGraph1WideBar"
		Me.RBGraph1WideBar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RBGraph1WideBar.Size = New System.Drawing.Size(76, 23)
		Me.RBGraph1WideBar.TabIndex = 17
		Me.RBGraph1WideBar.Text = "Wide Bar"
		Me.ToolTip1.SetToolTip(Me.RBGraph1WideBar, "Choose if the graph is to be a wide bar graph.")
		Me.RBGraph1WideBar.UseVisualStyleBackColor = False
		'
		'WIZFINISHBUTTON
		'
		Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
		Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(351, 5)
		Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
		Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
		Me.WIZFINISHBUTTON.TabIndex = 2
		Me.WIZFINISHBUTTON.Text = "make chart"
		Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Build the chart now, using the settings on this page.")
		Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
		'
		'NUD_Height1
		'
		Me.NUD_Height1.DecimalPlaces = 2
		Me.NUD_Height1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.NUD_Height1.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
		Me.NUD_Height1.Location = New System.Drawing.Point(511, 160)
		Me.NUD_Height1.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
		Me.NUD_Height1.Minimum = New Decimal(New Integer() {25, 0, 0, 131072})
		Me.NUD_Height1.Name = "NUD_Height1"
		Me.NUD_Height1.Size = New System.Drawing.Size(64, 23)
		Me.NUD_Height1.TabIndex = 19
		Me.ToolTip1.SetToolTip(Me.NUD_Height1, "How tall the graph is, in inches.")
		Me.NUD_Height1.Value = New Decimal(New Integer() {15, 0, 0, 65536})
		'
		'CBLineoorbarpattern1
		'
		Me.CBLineoorbarpattern1.BackColor = System.Drawing.SystemColors.Window
		Me.CBLineoorbarpattern1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBLineoorbarpattern1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CBLineoorbarpattern1.FormattingEnabled = True
		Me.CBLineoorbarpattern1.Location = New System.Drawing.Point(317, 35)
		Me.CBLineoorbarpattern1.Name = "CBLineoorbarpattern1"
		Me.CBLineoorbarpattern1.Size = New System.Drawing.Size(127, 23)
		Me.CBLineoorbarpattern1.TabIndex = 5
		Me.ToolTip1.SetToolTip(Me.CBLineoorbarpattern1, "The line or bar pattern to draw the first series with.")
		'
		'CBLineorpattern2
		'
		Me.CBLineorpattern2.BackColor = System.Drawing.SystemColors.Window
		Me.CBLineorpattern2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBLineorpattern2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CBLineorpattern2.FormattingEnabled = True
		Me.CBLineorpattern2.Location = New System.Drawing.Point(317, 62)
		Me.CBLineorpattern2.Name = "CBLineorpattern2"
		Me.CBLineorpattern2.Size = New System.Drawing.Size(127, 23)
		Me.CBLineorpattern2.TabIndex = 9
		Me.ToolTip1.SetToolTip(Me.CBLineorpattern2, "The line or bar pattern to draw the second series with.")
		'
		'CBLineorpattern3
		'
		Me.CBLineorpattern3.BackColor = System.Drawing.SystemColors.Window
		Me.CBLineorpattern3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBLineorpattern3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CBLineorpattern3.FormattingEnabled = True
		Me.CBLineorpattern3.Location = New System.Drawing.Point(317, 89)
		Me.CBLineorpattern3.Name = "CBLineorpattern3"
		Me.CBLineorpattern3.Size = New System.Drawing.Size(127, 23)
		Me.CBLineorpattern3.TabIndex = 13
		Me.ToolTip1.SetToolTip(Me.CBLineorpattern3, "The line or bar pattern to draw the third series with.")
		'
		'BTNColor1
		'
		Me.BTNColor1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.BTNColor1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.BTNColor1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.BTNColor1.Location = New System.Drawing.Point(511, 34)
		Me.BTNColor1.Name = "BTNColor1"
		Me.BTNColor1.Size = New System.Drawing.Size(64, 23)
		Me.BTNColor1.TabIndex = 6
		Me.BTNColor1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.BTNColor1, "The color of the first series. Right-click to pick a color from the screen.")
		Me.BTNColor1.UseVisualStyleBackColor = False
		'
		'BTNColor2
		'
		Me.BTNColor2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.BTNColor2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.BTNColor2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.BTNColor2.Location = New System.Drawing.Point(511, 61)
		Me.BTNColor2.Name = "BTNColor2"
		Me.BTNColor2.Size = New System.Drawing.Size(64, 23)
		Me.BTNColor2.TabIndex = 10
		Me.BTNColor2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.BTNColor2, "The color of the second series. Right-click to pick a color from the screen.")
		Me.BTNColor2.UseVisualStyleBackColor = False
		'
		'BTNColor3
		'
		Me.BTNColor3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.BTNColor3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.BTNColor3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.BTNColor3.Location = New System.Drawing.Point(511, 88)
		Me.BTNColor3.Name = "BTNColor3"
		Me.BTNColor3.Size = New System.Drawing.Size(64, 23)
		Me.BTNColor3.TabIndex = 14
		Me.BTNColor3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.BTNColor3, "The color of the third series. Right-click to pick a color from the screen.")
		Me.BTNColor3.UseVisualStyleBackColor = False
		'
		'WIZCANCELBUTTON
		'
		Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
		Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(186, 5)
		Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
		Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
		Me.WIZCANCELBUTTON.TabIndex = 1
		Me.WIZCANCELBUTTON.Text = "cancel"
		Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close the wizard without building a chart.")
		Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
		'
		'WIZBACKBUTTON
		'
		Me.WIZBACKBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.WIZBACKBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.WIZBACKBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.WIZBACKBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.WIZBACKBUTTON.ForeColor = System.Drawing.Color.Black
		Me.WIZBACKBUTTON.Location = New System.Drawing.Point(21, 5)
		Me.WIZBACKBUTTON.Name = "WIZBACKBUTTON"
		Me.WIZBACKBUTTON.Size = New System.Drawing.Size(88, 29)
		Me.WIZBACKBUTTON.TabIndex = 0
		Me.WIZBACKBUTTON.Text = "back"
		Me.ToolTip1.SetToolTip(Me.WIZBACKBUTTON, "Go back to the previous page.")
		Me.WIZBACKBUTTON.UseVisualStyleBackColor = False
		'
		'WIZNEXTBUTTON
		'
		Me.WIZNEXTBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.WIZNEXTBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.WIZNEXTBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.WIZNEXTBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.WIZNEXTBUTTON.ForeColor = System.Drawing.Color.Black
		Me.WIZNEXTBUTTON.Location = New System.Drawing.Point(516, 5)
		Me.WIZNEXTBUTTON.Name = "WIZNEXTBUTTON"
		Me.WIZNEXTBUTTON.Size = New System.Drawing.Size(88, 29)
		Me.WIZNEXTBUTTON.TabIndex = 3
		Me.WIZNEXTBUTTON.Text = "next"
		Me.ToolTip1.SetToolTip(Me.WIZNEXTBUTTON, "Go on to the next page.")
		Me.WIZNEXTBUTTON.UseVisualStyleBackColor = False
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Calibri", 14.25!)
		Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label5.Location = New System.Drawing.Point(195, 11)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(0, 23)
		Me.Label5.TabIndex = 1
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'GroupBox2
		'
		Me.GroupBox2.BackColor = System.Drawing.Color.White
		Me.GroupBox2.Controls.Add(Me.Label7)
		Me.GroupBox2.Controls.Add(Me.Label3)
		Me.GroupBox2.Controls.Add(Me.LBL_Height1)
		Me.GroupBox2.Controls.Add(Me.NUD_Height1)
		Me.GroupBox2.Controls.Add(Me.Label2)
		Me.GroupBox2.Controls.Add(Me.CHKDg1overlay)
		Me.GroupBox2.Controls.Add(Me.RBGraph1WideBar)
		Me.GroupBox2.Controls.Add(Me.BTNColor3)
		Me.GroupBox2.Controls.Add(Me.RBGraph1bar)
		Me.GroupBox2.Controls.Add(Me.RBgraph1line)
		Me.GroupBox2.Controls.Add(Me.Label4)
		Me.GroupBox2.Controls.Add(Me.BTNColor2)
		Me.GroupBox2.Controls.Add(Me.BTNColor1)
		Me.GroupBox2.Controls.Add(Me.CBvaluesetalignment)
		Me.GroupBox2.Controls.Add(Me.Label1)
		Me.GroupBox2.Controls.Add(Me.CBLineorpattern3)
		Me.GroupBox2.Controls.Add(Me.CBcosttype1)
		Me.GroupBox2.Controls.Add(Me.CBLineorpattern2)
		Me.GroupBox2.Controls.Add(Me.CBLineoorbarpattern1)
		Me.GroupBox2.Controls.Add(Me.CHKgraphcum3)
		Me.GroupBox2.Controls.Add(Me.CBcosttype3)
		Me.GroupBox2.Controls.Add(Me.CBcosttype2)
		Me.GroupBox2.Controls.Add(Me.CHKgraphcum1)
		Me.GroupBox2.Controls.Add(Me.CHKgraphcum2)
		Me.GroupBox2.Location = New System.Drawing.Point(12, 377)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(601, 191)
		Me.GroupBox2.TabIndex = 3
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Label7.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label7.Location = New System.Drawing.Point(14, 139)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(77, 18)
		Me.Label7.TabIndex = 995
		Me.Label7.Text = "Graph type"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label3.Location = New System.Drawing.Point(16, 13)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(99, 18)
		Me.Label3.TabIndex = 994
		Me.Label3.Text = "Fields to graph"
		'
		'LBL_Height1
		'
		Me.LBL_Height1.AutoSize = True
		Me.LBL_Height1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.LBL_Height1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.LBL_Height1.Location = New System.Drawing.Point(508, 137)
		Me.LBL_Height1.Name = "LBL_Height1"
		Me.LBL_Height1.Size = New System.Drawing.Size(78, 18)
		Me.LBL_Height1.TabIndex = 18
		Me.LBL_Height1.Text = "Height (in.)"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label2.Location = New System.Drawing.Point(508, 13)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(41, 18)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "Color"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label1.Location = New System.Drawing.Point(314, 13)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(122, 18)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Line or bar pattern"
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.White
		Me.Panel1.Controls.Add(Me.Label6)
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(627, 37)
		Me.Panel1.TabIndex = 0
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
		Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
		Me.Label6.Location = New System.Drawing.Point(9, 5)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(142, 30)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = "Add a graph"
		'
		'Panel2
		'
		Me.Panel2.BackColor = System.Drawing.Color.White
		Me.Panel2.Controls.Add(Me.WIZBACKBUTTON)
		Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
		Me.Panel2.Controls.Add(Me.WIZNEXTBUTTON)
		Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
		Me.Panel2.Location = New System.Drawing.Point(0, 574)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(627, 37)
		Me.Panel2.TabIndex = 4
		'
		'GroupBox3
		'
		Me.GroupBox3.BackColor = System.Drawing.Color.Silver
		Me.GroupBox3.Location = New System.Drawing.Point(13, 340)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(604, 1)
		Me.GroupBox3.TabIndex = 993
		Me.GroupBox3.TabStop = False
		'
		'FormWizardDatagraph1
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(625, 611)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Picture3)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.CHKShowGraph1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormWizardDatagraph1"
		Me.TopMost = True
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NUD_Height1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
	Public WithEvents Picture3 As System.Windows.Forms.PictureBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents CBvaluesetalignment As System.Windows.Forms.ComboBox
	Public WithEvents CHKDg1overlay As System.Windows.Forms.CheckBox
	Public WithEvents CHKShowGraph1 As System.Windows.Forms.CheckBox
	Public WithEvents RBGraph1bar As System.Windows.Forms.RadioButton
	Public WithEvents RBgraph1line As System.Windows.Forms.RadioButton
	Public WithEvents CBcosttype1 As System.Windows.Forms.ComboBox
	Public WithEvents CHKgraphcum3 As System.Windows.Forms.CheckBox
	Public WithEvents CHKgraphcum2 As System.Windows.Forms.CheckBox
	Public WithEvents CHKgraphcum1 As System.Windows.Forms.CheckBox
	Public WithEvents CBcosttype2 As System.Windows.Forms.ComboBox
	Public WithEvents CBcosttype3 As System.Windows.Forms.ComboBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
	Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
	Friend WithEvents WIZBACKBUTTON As System.Windows.Forms.Button
	Friend WithEvents WIZNEXTBUTTON As System.Windows.Forms.Button
	Friend WithEvents GroupBox2 As System.Windows.Forms.Panel
	Public WithEvents RBGraph1WideBar As System.Windows.Forms.RadioButton
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents BTNColor3 As System.Windows.Forms.Button
	Friend WithEvents BTNColor2 As System.Windows.Forms.Button
	Friend WithEvents BTNColor1 As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents CBLineorpattern3 As System.Windows.Forms.ComboBox
	Friend WithEvents CBLineorpattern2 As System.Windows.Forms.ComboBox
	Friend WithEvents CBLineoorbarpattern1 As System.Windows.Forms.ComboBox
	Friend WithEvents LBL_Height1 As System.Windows.Forms.Label
	Friend WithEvents NUD_Height1 As System.Windows.Forms.NumericUpDown
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents Label7 As Label
	Friend WithEvents Label3 As Label
End Class
