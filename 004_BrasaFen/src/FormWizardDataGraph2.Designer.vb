<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardDataGraph2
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
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CBcosttype4 As System.Windows.Forms.ComboBox
	Public WithEvents CBcosttype5 As System.Windows.Forms.ComboBox
	Public WithEvents CBcosttype6 As System.Windows.Forms.ComboBox
	Public WithEvents CHKgraphcum4 As System.Windows.Forms.CheckBox
	Public WithEvents CHKgraphcum5 As System.Windows.Forms.CheckBox
	Public WithEvents CHKgraphcum6 As System.Windows.Forms.CheckBox
	Public WithEvents Picture3 As System.Windows.Forms.PictureBox
	Public WithEvents RBgraph2line As System.Windows.Forms.RadioButton
	Public WithEvents RBGraph2Bar As System.Windows.Forms.RadioButton
	Public WithEvents CHKShowGraph2 As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZBACKBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZNEXTBUTTON As System.Windows.Forms.Button
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.Panel
    Public WithEvents RBGraph2WideBar As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents BTNColor3 As System.Windows.Forms.Button
    Friend WithEvents BTNColor2 As System.Windows.Forms.Button
    Friend WithEvents BTNColor1 As System.Windows.Forms.Button
	Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CBLineorpattern3 As System.Windows.Forms.ComboBox
    Friend WithEvents CBLineorpattern2 As System.Windows.Forms.ComboBox
    Friend WithEvents CBLineoorbarpattern1 As System.Windows.Forms.ComboBox
    Friend WithEvents LBL_Height1 As System.Windows.Forms.Label
	Friend WithEvents NUD_Height1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardDataGraph2))
		Me.CBcosttype4 = New System.Windows.Forms.ComboBox()
		Me.CBcosttype5 = New System.Windows.Forms.ComboBox()
		Me.CBcosttype6 = New System.Windows.Forms.ComboBox()
		Me.CHKgraphcum4 = New System.Windows.Forms.CheckBox()
		Me.CHKgraphcum5 = New System.Windows.Forms.CheckBox()
		Me.CHKgraphcum6 = New System.Windows.Forms.CheckBox()
		Me.Picture3 = New System.Windows.Forms.PictureBox()
		Me.RBgraph2line = New System.Windows.Forms.RadioButton()
		Me.RBGraph2Bar = New System.Windows.Forms.RadioButton()
		Me.CHKShowGraph2 = New System.Windows.Forms.CheckBox()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.RBGraph2WideBar = New System.Windows.Forms.RadioButton()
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
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.GroupBox2 = New System.Windows.Forms.Panel()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.LBL_Height1 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUD_Height1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'CBcosttype4
		'
		Me.CBcosttype4.BackColor = System.Drawing.SystemColors.Window
		Me.CBcosttype4.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBcosttype4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CBcosttype4.ForeColor = System.Drawing.Color.Black
		Me.CBcosttype4.Location = New System.Drawing.Point(32, 39)
		Me.CBcosttype4.Name = "CBcosttype4"
		Me.CBcosttype4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBcosttype4.Size = New System.Drawing.Size(124, 21)
		Me.CBcosttype4.TabIndex = 4
		Me.ToolTip1.SetToolTip(Me.CBcosttype4, "Choose a Microsoft Project numerical field to graph. Timescaled values will be used.")
		'
		'CBcosttype5
		'
		Me.CBcosttype5.BackColor = System.Drawing.SystemColors.Window
		Me.CBcosttype5.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBcosttype5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CBcosttype5.ForeColor = System.Drawing.Color.Black
		Me.CBcosttype5.Location = New System.Drawing.Point(32, 66)
		Me.CBcosttype5.Name = "CBcosttype5"
		Me.CBcosttype5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBcosttype5.Size = New System.Drawing.Size(124, 21)
		Me.CBcosttype5.TabIndex = 9
		Me.ToolTip1.SetToolTip(Me.CBcosttype5, "Choose a Microsoft Project numerical field to graph. Timescaled values will be used.")
		'
		'CBcosttype6
		'
		Me.CBcosttype6.BackColor = System.Drawing.SystemColors.Window
		Me.CBcosttype6.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBcosttype6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CBcosttype6.ForeColor = System.Drawing.Color.Black
		Me.CBcosttype6.Location = New System.Drawing.Point(32, 93)
		Me.CBcosttype6.Name = "CBcosttype6"
		Me.CBcosttype6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBcosttype6.Size = New System.Drawing.Size(124, 21)
		Me.CBcosttype6.TabIndex = 14
		Me.ToolTip1.SetToolTip(Me.CBcosttype6, "Choose a Microsoft Project numerical field to graph. Timescaled values will be used.")
		'
		'CHKgraphcum4
		'
		Me.CHKgraphcum4.BackColor = System.Drawing.Color.Transparent
		Me.CHKgraphcum4.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKgraphcum4.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.CHKgraphcum4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHKgraphcum4.Location = New System.Drawing.Point(162, 40)
		Me.CHKgraphcum4.Name = "CHKgraphcum4"
		Me.CHKgraphcum4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKgraphcum4.Size = New System.Drawing.Size(102, 19)
		Me.CHKgraphcum4.TabIndex = 5
		Me.CHKgraphcum4.Text = "Cumulative"
		Me.ToolTip1.SetToolTip(Me.CHKgraphcum4, "Choose whether this " & vbCrLf & "field should be cumulative.")
		Me.CHKgraphcum4.UseVisualStyleBackColor = False
		'
		'CHKgraphcum5
		'
		Me.CHKgraphcum5.BackColor = System.Drawing.Color.Transparent
		Me.CHKgraphcum5.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKgraphcum5.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.CHKgraphcum5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHKgraphcum5.Location = New System.Drawing.Point(162, 67)
		Me.CHKgraphcum5.Name = "CHKgraphcum5"
		Me.CHKgraphcum5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKgraphcum5.Size = New System.Drawing.Size(102, 19)
		Me.CHKgraphcum5.TabIndex = 10
		Me.CHKgraphcum5.Text = "Cumulative"
		Me.ToolTip1.SetToolTip(Me.CHKgraphcum5, "Choose whether this " & vbCrLf & "field should be cumulative.")
		Me.CHKgraphcum5.UseVisualStyleBackColor = False
		'
		'CHKgraphcum6
		'
		Me.CHKgraphcum6.BackColor = System.Drawing.Color.Transparent
		Me.CHKgraphcum6.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKgraphcum6.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.CHKgraphcum6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHKgraphcum6.Location = New System.Drawing.Point(162, 94)
		Me.CHKgraphcum6.Name = "CHKgraphcum6"
		Me.CHKgraphcum6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKgraphcum6.Size = New System.Drawing.Size(102, 19)
		Me.CHKgraphcum6.TabIndex = 15
		Me.CHKgraphcum6.Text = "Cumulative"
		Me.ToolTip1.SetToolTip(Me.CHKgraphcum6, "Choose whether this " & vbCrLf & "field should be cumulative.")
		Me.CHKgraphcum6.UseVisualStyleBackColor = False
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
		'RBgraph2line
		'
		Me.RBgraph2line.BackColor = System.Drawing.Color.Transparent
		Me.RBgraph2line.Cursor = System.Windows.Forms.Cursors.Default
		Me.RBgraph2line.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.RBgraph2line.ForeColor = System.Drawing.SystemColors.ControlText
		Me.RBgraph2line.Location = New System.Drawing.Point(36, 155)
		Me.RBgraph2line.Name = "RBgraph2line"
		Me.RBgraph2line.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RBgraph2line.Size = New System.Drawing.Size(57, 23)
		Me.RBgraph2line.TabIndex = 18
		Me.RBgraph2line.Text = "Line"
		Me.ToolTip1.SetToolTip(Me.RBgraph2line, "Choose if the graph is " & vbCrLf & "to be a line graph.")
		Me.RBgraph2line.UseVisualStyleBackColor = False
		'
		'RBGraph2Bar
		'
		Me.RBGraph2Bar.BackColor = System.Drawing.Color.Transparent
		Me.RBGraph2Bar.Cursor = System.Windows.Forms.Cursors.Default
		Me.RBGraph2Bar.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.RBGraph2Bar.ForeColor = System.Drawing.SystemColors.ControlText
		Me.RBGraph2Bar.Location = New System.Drawing.Point(112, 155)
		Me.RBGraph2Bar.Name = "RBGraph2Bar"
		Me.RBGraph2Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RBGraph2Bar.Size = New System.Drawing.Size(46, 23)
		Me.RBGraph2Bar.TabIndex = 19
		Me.RBGraph2Bar.Tag = "Graph2Type"
		Me.RBGraph2Bar.Text = "Bar"
		Me.ToolTip1.SetToolTip(Me.RBGraph2Bar, "Choose if the graph is " & vbCrLf & "to be a bar graph.")
		Me.RBGraph2Bar.UseVisualStyleBackColor = False
		'
		'CHKShowGraph2
		'
		Me.CHKShowGraph2.BackColor = System.Drawing.Color.Transparent
		Me.CHKShowGraph2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKShowGraph2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.CHKShowGraph2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.CHKShowGraph2.Location = New System.Drawing.Point(14, 348)
		Me.CHKShowGraph2.Name = "CHKShowGraph2"
		Me.CHKShowGraph2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKShowGraph2.Size = New System.Drawing.Size(156, 22)
		Me.CHKShowGraph2.TabIndex = 0
		Me.CHKShowGraph2.Text = "Show graph 2"
		Me.ToolTip1.SetToolTip(Me.CHKShowGraph2, "Show a second graph" & vbCrLf & "on the schedule.")
		Me.CHKShowGraph2.UseVisualStyleBackColor = False
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		'
		'RBGraph2WideBar
		'
		Me.RBGraph2WideBar.BackColor = System.Drawing.Color.Transparent
		Me.RBGraph2WideBar.Cursor = System.Windows.Forms.Cursors.Default
		Me.RBGraph2WideBar.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.RBGraph2WideBar.ForeColor = System.Drawing.SystemColors.ControlText
		Me.RBGraph2WideBar.Location = New System.Drawing.Point(170, 155)
		Me.RBGraph2WideBar.Name = "RBGraph2WideBar"
		Me.RBGraph2WideBar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RBGraph2WideBar.Size = New System.Drawing.Size(82, 23)
		Me.RBGraph2WideBar.TabIndex = 20
		Me.RBGraph2WideBar.Text = "Wide Bar"
		Me.ToolTip1.SetToolTip(Me.RBGraph2WideBar, "Choose if the graph is to be a wide bar graph.")
		Me.RBGraph2WideBar.UseVisualStyleBackColor = False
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
		Me.WIZFINISHBUTTON.TabIndex = 3
		Me.WIZFINISHBUTTON.Text = "make chart"
		Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Build the chart now, using the settings on this page.")
		Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
		'
		'NUD_Height1
		'
		Me.NUD_Height1.DecimalPlaces = 2
		Me.NUD_Height1.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
		Me.NUD_Height1.Location = New System.Drawing.Point(495, 158)
		Me.NUD_Height1.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
		Me.NUD_Height1.Minimum = New Decimal(New Integer() {25, 0, 0, 131072})
		Me.NUD_Height1.Name = "NUD_Height1"
		Me.NUD_Height1.Size = New System.Drawing.Size(64, 22)
		Me.NUD_Height1.TabIndex = 22
		Me.ToolTip1.SetToolTip(Me.NUD_Height1, "How tall the graph is, in inches.")
		Me.NUD_Height1.Value = New Decimal(New Integer() {15, 0, 0, 65536})
		'
		'CBLineoorbarpattern1
		'
		Me.CBLineoorbarpattern1.BackColor = System.Drawing.SystemColors.Window
		Me.CBLineoorbarpattern1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBLineoorbarpattern1.FormattingEnabled = True
		Me.CBLineoorbarpattern1.Location = New System.Drawing.Point(316, 37)
		Me.CBLineoorbarpattern1.Name = "CBLineoorbarpattern1"
		Me.CBLineoorbarpattern1.Size = New System.Drawing.Size(116, 24)
		Me.CBLineoorbarpattern1.TabIndex = 6
		Me.ToolTip1.SetToolTip(Me.CBLineoorbarpattern1, "The line or bar pattern to draw the first series with.")
		'
		'CBLineorpattern2
		'
		Me.CBLineorpattern2.BackColor = System.Drawing.SystemColors.Window
		Me.CBLineorpattern2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBLineorpattern2.FormattingEnabled = True
		Me.CBLineorpattern2.Location = New System.Drawing.Point(316, 64)
		Me.CBLineorpattern2.Name = "CBLineorpattern2"
		Me.CBLineorpattern2.Size = New System.Drawing.Size(116, 24)
		Me.CBLineorpattern2.TabIndex = 11
		Me.ToolTip1.SetToolTip(Me.CBLineorpattern2, "The line or bar pattern to draw the second series with.")
		'
		'CBLineorpattern3
		'
		Me.CBLineorpattern3.BackColor = System.Drawing.SystemColors.Window
		Me.CBLineorpattern3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBLineorpattern3.FormattingEnabled = True
		Me.CBLineorpattern3.Location = New System.Drawing.Point(316, 91)
		Me.CBLineorpattern3.Name = "CBLineorpattern3"
		Me.CBLineorpattern3.Size = New System.Drawing.Size(116, 24)
		Me.CBLineorpattern3.TabIndex = 16
		Me.ToolTip1.SetToolTip(Me.CBLineorpattern3, "The line or bar pattern to draw the third series with.")
		'
		'BTNColor1
		'
		Me.BTNColor1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.BTNColor1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.BTNColor1.Font = New System.Drawing.Font("Segoe UI", 6.25!)
		Me.BTNColor1.Location = New System.Drawing.Point(495, 36)
		Me.BTNColor1.Name = "BTNColor1"
		Me.BTNColor1.Size = New System.Drawing.Size(64, 23)
		Me.BTNColor1.TabIndex = 7
		Me.BTNColor1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.BTNColor1, "The color of the first series. Right-click to pick a color from the screen.")
		Me.BTNColor1.UseVisualStyleBackColor = False
		'
		'BTNColor2
		'
		Me.BTNColor2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.BTNColor2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.BTNColor2.Font = New System.Drawing.Font("Segoe UI", 6.25!)
		Me.BTNColor2.Location = New System.Drawing.Point(495, 63)
		Me.BTNColor2.Name = "BTNColor2"
		Me.BTNColor2.Size = New System.Drawing.Size(64, 23)
		Me.BTNColor2.TabIndex = 12
		Me.BTNColor2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.BTNColor2, "The color of the second series. Right-click to pick a color from the screen.")
		Me.BTNColor2.UseVisualStyleBackColor = False
		'
		'BTNColor3
		'
		Me.BTNColor3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.BTNColor3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.BTNColor3.Font = New System.Drawing.Font("Segoe UI", 6.25!)
		Me.BTNColor3.Location = New System.Drawing.Point(495, 90)
		Me.BTNColor3.Name = "BTNColor3"
		Me.BTNColor3.Size = New System.Drawing.Size(64, 23)
		Me.BTNColor3.TabIndex = 17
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
		Me.WIZCANCELBUTTON.TabIndex = 2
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
		Me.WIZBACKBUTTON.TabIndex = 1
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
		Me.WIZNEXTBUTTON.TabIndex = 4
		Me.WIZNEXTBUTTON.Text = "next"
		Me.ToolTip1.SetToolTip(Me.WIZNEXTBUTTON, "Go on to the next page.")
		Me.WIZNEXTBUTTON.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Calibri", 14.25!)
		Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label1.Location = New System.Drawing.Point(165, 11)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(0, 23)
		Me.Label1.TabIndex = 1
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(11, 96)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(15, 16)
		Me.Label2.TabIndex = 13
		Me.Label2.Text = "3: "
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(11, 69)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(15, 16)
		Me.Label5.TabIndex = 8
		Me.Label5.Text = "2: "
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(11, 42)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(15, 16)
		Me.Label6.TabIndex = 3
		Me.Label6.Text = "1: "
		'
		'GroupBox2
		'
		Me.GroupBox2.BackColor = System.Drawing.Color.White
		Me.GroupBox2.Controls.Add(Me.Label4)
		Me.GroupBox2.Controls.Add(Me.Label3)
		Me.GroupBox2.Controls.Add(Me.LBL_Height1)
		Me.GroupBox2.Controls.Add(Me.NUD_Height1)
		Me.GroupBox2.Controls.Add(Me.Label10)
		Me.GroupBox2.Controls.Add(Me.RBGraph2WideBar)
		Me.GroupBox2.Controls.Add(Me.BTNColor3)
		Me.GroupBox2.Controls.Add(Me.RBgraph2line)
		Me.GroupBox2.Controls.Add(Me.BTNColor2)
		Me.GroupBox2.Controls.Add(Me.Label2)
		Me.GroupBox2.Controls.Add(Me.BTNColor1)
		Me.GroupBox2.Controls.Add(Me.RBGraph2Bar)
		Me.GroupBox2.Controls.Add(Me.Label11)
		Me.GroupBox2.Controls.Add(Me.CBLineorpattern3)
		Me.GroupBox2.Controls.Add(Me.Label5)
		Me.GroupBox2.Controls.Add(Me.CBLineorpattern2)
		Me.GroupBox2.Controls.Add(Me.Label6)
		Me.GroupBox2.Controls.Add(Me.CBLineoorbarpattern1)
		Me.GroupBox2.Controls.Add(Me.CBcosttype4)
		Me.GroupBox2.Controls.Add(Me.CBcosttype5)
		Me.GroupBox2.Controls.Add(Me.CBcosttype6)
		Me.GroupBox2.Controls.Add(Me.CHKgraphcum4)
		Me.GroupBox2.Controls.Add(Me.CHKgraphcum6)
		Me.GroupBox2.Controls.Add(Me.CHKgraphcum5)
		Me.GroupBox2.Location = New System.Drawing.Point(12, 377)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(601, 191)
		Me.GroupBox2.TabIndex = 5
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label4.Location = New System.Drawing.Point(29, 15)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(99, 18)
		Me.Label4.TabIndex = 24
		Me.Label4.Text = "Fields to graph"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label3.Location = New System.Drawing.Point(29, 134)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(77, 18)
		Me.Label3.TabIndex = 23
		Me.Label3.Text = "Graph type"
		'
		'LBL_Height1
		'
		Me.LBL_Height1.AutoSize = True
		Me.LBL_Height1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.LBL_Height1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.LBL_Height1.Location = New System.Drawing.Point(467, 134)
		Me.LBL_Height1.Name = "LBL_Height1"
		Me.LBL_Height1.Size = New System.Drawing.Size(102, 18)
		Me.LBL_Height1.TabIndex = 21
		Me.LBL_Height1.Text = "Height (inches)"
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label10.Location = New System.Drawing.Point(492, 15)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(41, 18)
		Me.Label10.TabIndex = 2
		Me.Label10.Text = "Color"
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label11.Location = New System.Drawing.Point(313, 15)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(122, 18)
		Me.Label11.TabIndex = 1
		Me.Label11.Text = "Line or bar pattern"
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.White
		Me.Panel1.Controls.Add(Me.Label7)
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(627, 37)
		Me.Panel1.TabIndex = 0
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
		Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
		Me.Label7.Location = New System.Drawing.Point(9, 5)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(221, 30)
		Me.Label7.TabIndex = 0
		Me.Label7.Text = "Add a second graph"
		'
		'Panel2
		'
		Me.Panel2.BackColor = System.Drawing.Color.White
		Me.Panel2.Controls.Add(Me.Label8)
		Me.Panel2.Controls.Add(Me.WIZNEXTBUTTON)
		Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
		Me.Panel2.Controls.Add(Me.WIZBACKBUTTON)
		Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
		Me.Panel2.Location = New System.Drawing.Point(0, 574)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(627, 37)
		Me.Panel2.TabIndex = 6
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
		Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label8.Location = New System.Drawing.Point(9, 5)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(0, 21)
		Me.Label8.TabIndex = 0
		'
		'GroupBox3
		'
		Me.GroupBox3.BackColor = System.Drawing.Color.Silver
		Me.GroupBox3.Location = New System.Drawing.Point(13, 340)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(604, 1)
		Me.GroupBox3.TabIndex = 994
		Me.GroupBox3.TabStop = False
		'
		'FormWizardDataGraph2
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(627, 611)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Picture3)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.CHKShowGraph2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormWizardDataGraph2"
		Me.TopMost = True
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NUD_Height1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
