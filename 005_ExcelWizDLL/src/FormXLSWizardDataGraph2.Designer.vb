<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSWizardDataGraph2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSWizardDataGraph2))
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BTNColor3 = New System.Windows.Forms.Button()
        Me.BTNColor2 = New System.Windows.Forms.Button()
        Me.BTNColor1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CBLineorpattern3 = New System.Windows.Forms.ComboBox()
        Me.CBLineorpattern2 = New System.Windows.Forms.ComboBox()
        Me.CBLineoorbarpattern1 = New System.Windows.Forms.ComboBox()
        Me.CHK_ShowGraph2 = New System.Windows.Forms.CheckBox()
        Me.CB_VS4 = New System.Windows.Forms.ComboBox()
        Me.CB_VS5 = New System.Windows.Forms.ComboBox()
        Me.CHK_Overlay = New System.Windows.Forms.CheckBox()
        Me.CB_VS6 = New System.Windows.Forms.ComboBox()
        Me.CHK_Cum4 = New System.Windows.Forms.CheckBox()
        Me.CHK_Cum5 = New System.Windows.Forms.CheckBox()
        Me.CHK_Cum6 = New System.Windows.Forms.CheckBox()
        Me.RB_G2Line = New System.Windows.Forms.RadioButton()
        Me.RB_G2Bar = New System.Windows.Forms.RadioButton()
        Me.RB_G2WideBar = New System.Windows.Forms.RadioButton()
        Me.LBL_Height2 = New System.Windows.Forms.Label()
        Me.NUD_Height2 = New System.Windows.Forms.NumericUpDown()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BTN_Back = New System.Windows.Forms.Button()
        Me.BTN_Next = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_MakeChart = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NUD_Height2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.BTNColor3)
        Me.GroupBox2.Controls.Add(Me.BTNColor2)
        Me.GroupBox2.Controls.Add(Me.BTNColor1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.CBLineorpattern3)
        Me.GroupBox2.Controls.Add(Me.CBLineorpattern2)
        Me.GroupBox2.Controls.Add(Me.CBLineoorbarpattern1)
        Me.GroupBox2.Controls.Add(Me.CHK_ShowGraph2)
        Me.GroupBox2.Controls.Add(Me.CB_VS4)
        Me.GroupBox2.Controls.Add(Me.CB_VS5)
        Me.GroupBox2.Controls.Add(Me.CHK_Overlay)
        Me.GroupBox2.Controls.Add(Me.CB_VS6)
        Me.GroupBox2.Controls.Add(Me.CHK_Cum4)
        Me.GroupBox2.Controls.Add(Me.CHK_Cum5)
        Me.GroupBox2.Controls.Add(Me.CHK_Cum6)
        Me.GroupBox2.Controls.Add(Me.RB_G2Line)
        Me.GroupBox2.Controls.Add(Me.RB_G2Bar)
        Me.GroupBox2.Controls.Add(Me.RB_G2WideBar)
        Me.GroupBox2.Controls.Add(Me.LBL_Height2)
        Me.GroupBox2.Controls.Add(Me.NUD_Height2)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 351)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(610, 221)
        Me.GroupBox2.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(29, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 18)
        Me.Label6.TabIndex = 995
        Me.Label6.Text = "Fields to graph"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(29, 151)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 18)
        Me.Label4.TabIndex = 994
        Me.Label4.Text = "Graph type"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(511, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Color"
        '
        'BTNColor3
        '
        Me.BTNColor3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNColor3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BTNColor3.Font = New System.Drawing.Font("Segoe UI", 6.25!)
        Me.BTNColor3.Location = New System.Drawing.Point(514, 116)
        Me.BTNColor3.Name = "BTNColor3"
        Me.BTNColor3.Size = New System.Drawing.Size(64, 23)
        Me.BTNColor3.TabIndex = 14
        Me.BTNColor3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.BTNColor3, "The color of the third series. Right-click to pick a color from the screen.")
        Me.BTNColor3.UseVisualStyleBackColor = False
        '
        'BTNColor2
        '
        Me.BTNColor2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNColor2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BTNColor2.Font = New System.Drawing.Font("Segoe UI", 6.25!)
        Me.BTNColor2.Location = New System.Drawing.Point(514, 82)
        Me.BTNColor2.Name = "BTNColor2"
        Me.BTNColor2.Size = New System.Drawing.Size(64, 23)
        Me.BTNColor2.TabIndex = 10
        Me.BTNColor2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.BTNColor2, "The color of the second series. Right-click to pick a color from the screen.")
        Me.BTNColor2.UseVisualStyleBackColor = False
        '
        'BTNColor1
        '
        Me.BTNColor1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNColor1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BTNColor1.Font = New System.Drawing.Font("Segoe UI", 6.25!)
        Me.BTNColor1.Location = New System.Drawing.Point(514, 50)
        Me.BTNColor1.Name = "BTNColor1"
        Me.BTNColor1.Size = New System.Drawing.Size(64, 23)
        Me.BTNColor1.TabIndex = 6
        Me.BTNColor1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.BTNColor1, "The color of the first series. Right-click to pick a color from the screen.")
        Me.BTNColor1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(346, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Line or bar pattern"
        '
        'CBLineorpattern3
        '
        Me.CBLineorpattern3.BackColor = System.Drawing.SystemColors.Window
        Me.CBLineorpattern3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBLineorpattern3.FormattingEnabled = True
        Me.CBLineorpattern3.Location = New System.Drawing.Point(345, 114)
        Me.CBLineorpattern3.Name = "CBLineorpattern3"
        Me.CBLineorpattern3.Size = New System.Drawing.Size(141, 25)
        Me.CBLineorpattern3.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.CBLineorpattern3, "The line or bar pattern to draw the third series with.")
        '
        'CBLineorpattern2
        '
        Me.CBLineorpattern2.BackColor = System.Drawing.SystemColors.Window
        Me.CBLineorpattern2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBLineorpattern2.FormattingEnabled = True
        Me.CBLineorpattern2.Location = New System.Drawing.Point(345, 82)
        Me.CBLineorpattern2.Name = "CBLineorpattern2"
        Me.CBLineorpattern2.Size = New System.Drawing.Size(141, 25)
        Me.CBLineorpattern2.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.CBLineorpattern2, "The line or bar pattern to draw the second series with.")
        '
        'CBLineoorbarpattern1
        '
        Me.CBLineoorbarpattern1.BackColor = System.Drawing.SystemColors.Window
        Me.CBLineoorbarpattern1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBLineoorbarpattern1.FormattingEnabled = True
        Me.CBLineoorbarpattern1.Location = New System.Drawing.Point(345, 48)
        Me.CBLineoorbarpattern1.Name = "CBLineoorbarpattern1"
        Me.CBLineoorbarpattern1.Size = New System.Drawing.Size(141, 25)
        Me.CBLineoorbarpattern1.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CBLineoorbarpattern1, "The line or bar pattern to draw the first series with.")
        '
        'CHK_ShowGraph2
        '
        Me.CHK_ShowGraph2.AutoSize = True
        Me.CHK_ShowGraph2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.CHK_ShowGraph2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CHK_ShowGraph2.Location = New System.Drawing.Point(29, -3)
        Me.CHK_ShowGraph2.Name = "CHK_ShowGraph2"
        Me.CHK_ShowGraph2.Size = New System.Drawing.Size(112, 22)
        Me.CHK_ShowGraph2.TabIndex = 0
        Me.CHK_ShowGraph2.Text = "Show Graph 2"
        Me.ToolTip1.SetToolTip(Me.CHK_ShowGraph2, "Draw this second graph below the schedule.")
        Me.CHK_ShowGraph2.UseVisualStyleBackColor = True
        '
        'CB_VS4
        '
        Me.CB_VS4.BackColor = System.Drawing.SystemColors.Window
        Me.CB_VS4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_VS4.FormattingEnabled = True
        Me.CB_VS4.Location = New System.Drawing.Point(29, 50)
        Me.CB_VS4.Name = "CB_VS4"
        Me.CB_VS4.Size = New System.Drawing.Size(177, 25)
        Me.CB_VS4.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CB_VS4, "The spreadsheet column to plot as the first series of this graph.")
        '
        'CB_VS5
        '
        Me.CB_VS5.BackColor = System.Drawing.SystemColors.Window
        Me.CB_VS5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_VS5.FormattingEnabled = True
        Me.CB_VS5.Location = New System.Drawing.Point(29, 82)
        Me.CB_VS5.Name = "CB_VS5"
        Me.CB_VS5.Size = New System.Drawing.Size(177, 25)
        Me.CB_VS5.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CB_VS5, "The spreadsheet column to plot as the second series of this graph.")
        '
        'CHK_Overlay
        '
        Me.CHK_Overlay.AutoSize = True
        Me.CHK_Overlay.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.CHK_Overlay.Location = New System.Drawing.Point(32, 196)
        Me.CHK_Overlay.Name = "CHK_Overlay"
        Me.CHK_Overlay.Size = New System.Drawing.Size(203, 21)
        Me.CHK_Overlay.TabIndex = 15
        Me.CHK_Overlay.Text = "Overlay this graph on graph 1"
        Me.ToolTip1.SetToolTip(Me.CHK_Overlay, "Draw this graph on top of graph 1 rather than in a band of its own.")
        Me.CHK_Overlay.UseVisualStyleBackColor = True
        '
        'CB_VS6
        '
        Me.CB_VS6.BackColor = System.Drawing.SystemColors.Window
        Me.CB_VS6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_VS6.FormattingEnabled = True
        Me.CB_VS6.Location = New System.Drawing.Point(29, 114)
        Me.CB_VS6.Name = "CB_VS6"
        Me.CB_VS6.Size = New System.Drawing.Size(177, 25)
        Me.CB_VS6.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.CB_VS6, "The spreadsheet column to plot as the third series of this graph.")
        '
        'CHK_Cum4
        '
        Me.CHK_Cum4.AutoSize = True
        Me.CHK_Cum4.Location = New System.Drawing.Point(213, 52)
        Me.CHK_Cum4.Name = "CHK_Cum4"
        Me.CHK_Cum4.Size = New System.Drawing.Size(90, 21)
        Me.CHK_Cum4.TabIndex = 4
        Me.CHK_Cum4.Text = "Cumulative"
        Me.ToolTip1.SetToolTip(Me.CHK_Cum4, "Plot the first series as a running total rather than a value per period.")
        Me.CHK_Cum4.UseVisualStyleBackColor = True
        '
        'CHK_Cum5
        '
        Me.CHK_Cum5.AutoSize = True
        Me.CHK_Cum5.Location = New System.Drawing.Point(213, 84)
        Me.CHK_Cum5.Name = "CHK_Cum5"
        Me.CHK_Cum5.Size = New System.Drawing.Size(90, 21)
        Me.CHK_Cum5.TabIndex = 8
        Me.CHK_Cum5.Text = "Cumulative"
        Me.ToolTip1.SetToolTip(Me.CHK_Cum5, "Plot the second series as a running total rather than a value per period.")
        Me.CHK_Cum5.UseVisualStyleBackColor = True
        '
        'CHK_Cum6
        '
        Me.CHK_Cum6.AutoSize = True
        Me.CHK_Cum6.Location = New System.Drawing.Point(213, 116)
        Me.CHK_Cum6.Name = "CHK_Cum6"
        Me.CHK_Cum6.Size = New System.Drawing.Size(90, 21)
        Me.CHK_Cum6.TabIndex = 12
        Me.CHK_Cum6.Text = "Cumulative"
        Me.ToolTip1.SetToolTip(Me.CHK_Cum6, "Plot the third series as a running total rather than a value per period.")
        Me.CHK_Cum6.UseVisualStyleBackColor = True
        '
        'RB_G2Line
        '
        Me.RB_G2Line.AutoSize = True
        Me.RB_G2Line.Location = New System.Drawing.Point(32, 172)
        Me.RB_G2Line.Name = "RB_G2Line"
        Me.RB_G2Line.Size = New System.Drawing.Size(49, 21)
        Me.RB_G2Line.TabIndex = 18
        Me.RB_G2Line.TabStop = True
        Me.RB_G2Line.Text = "Line"
        Me.ToolTip1.SetToolTip(Me.RB_G2Line, "Draw this graph as lines.")
        Me.RB_G2Line.UseVisualStyleBackColor = True
        '
        'RB_G2Bar
        '
        Me.RB_G2Bar.AutoSize = True
        Me.RB_G2Bar.Location = New System.Drawing.Point(112, 172)
        Me.RB_G2Bar.Name = "RB_G2Bar"
        Me.RB_G2Bar.Size = New System.Drawing.Size(45, 21)
        Me.RB_G2Bar.TabIndex = 19
        Me.RB_G2Bar.Text = "Bar"
        Me.ToolTip1.SetToolTip(Me.RB_G2Bar, "Draw this graph as bars.")
        Me.RB_G2Bar.UseVisualStyleBackColor = True
        '
        'RB_G2WideBar
        '
        Me.RB_G2WideBar.AutoSize = True
        Me.RB_G2WideBar.Location = New System.Drawing.Point(186, 172)
        Me.RB_G2WideBar.Name = "RB_G2WideBar"
        Me.RB_G2WideBar.Size = New System.Drawing.Size(80, 21)
        Me.RB_G2WideBar.TabIndex = 20
        Me.RB_G2WideBar.Text = "Wide bar"
        Me.ToolTip1.SetToolTip(Me.RB_G2WideBar, "Draw this graph as wide bars.")
        Me.RB_G2WideBar.UseVisualStyleBackColor = True
        '
        'LBL_Height2
        '
        Me.LBL_Height2.AutoSize = True
        Me.LBL_Height2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_Height2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LBL_Height2.Location = New System.Drawing.Point(490, 151)
        Me.LBL_Height2.Name = "LBL_Height2"
        Me.LBL_Height2.Size = New System.Drawing.Size(102, 18)
        Me.LBL_Height2.TabIndex = 16
        Me.LBL_Height2.Text = "Height (inches)"
        '
        'NUD_Height2
        '
        Me.NUD_Height2.DecimalPlaces = 2
        Me.NUD_Height2.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NUD_Height2.Location = New System.Drawing.Point(493, 177)
        Me.NUD_Height2.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NUD_Height2.Minimum = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NUD_Height2.Name = "NUD_Height2"
        Me.NUD_Height2.Size = New System.Drawing.Size(91, 25)
        Me.NUD_Height2.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.NUD_Height2, "How tall the graph is, in inches.")
        Me.NUD_Height2.Value = New Decimal(New Integer() {15, 0, 0, 65536})
        '
        'Picture1
        '
        Me.Picture1.Location = New System.Drawing.Point(90, 52)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(435, 280)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(627, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(21, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(221, 30)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Add a second graph"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.BTN_Back)
        Me.Panel3.Controls.Add(Me.BTN_Next)
        Me.Panel3.Controls.Add(Me.BTN_Cancel)
        Me.Panel3.Controls.Add(Me.BTN_MakeChart)
        Me.Panel3.Location = New System.Drawing.Point(0, 574)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(627, 37)
        Me.Panel3.TabIndex = 3
        '
        'BTN_Back
        '
        Me.BTN_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Back.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Back.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Back.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Back.ForeColor = System.Drawing.Color.Black
        Me.BTN_Back.Location = New System.Drawing.Point(8, 1)
        Me.BTN_Back.Name = "BTN_Back"
        Me.BTN_Back.Size = New System.Drawing.Size(88, 29)
        Me.BTN_Back.TabIndex = 0
        Me.BTN_Back.Text = "back"
        Me.ToolTip1.SetToolTip(Me.BTN_Back, "Go back to the previous page.")
        Me.BTN_Back.UseVisualStyleBackColor = False
        '
        'BTN_Next
        '
        Me.BTN_Next.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Next.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Next.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Next.ForeColor = System.Drawing.Color.Black
        Me.BTN_Next.Location = New System.Drawing.Point(530, 1)
        Me.BTN_Next.Name = "BTN_Next"
        Me.BTN_Next.Size = New System.Drawing.Size(88, 29)
        Me.BTN_Next.TabIndex = 3
        Me.BTN_Next.Text = "next"
        Me.ToolTip1.SetToolTip(Me.BTN_Next, "Go on to the next page.")
        Me.BTN_Next.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Cancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Cancel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Cancel.ForeColor = System.Drawing.Color.Black
        Me.BTN_Cancel.Location = New System.Drawing.Point(182, 1)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(88, 29)
        Me.BTN_Cancel.TabIndex = 1
        Me.BTN_Cancel.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.BTN_Cancel, "Close the wizard without building a chart.")
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_MakeChart
        '
        Me.BTN_MakeChart.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_MakeChart.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_MakeChart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_MakeChart.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_MakeChart.ForeColor = System.Drawing.Color.Black
        Me.BTN_MakeChart.Location = New System.Drawing.Point(356, 1)
        Me.BTN_MakeChart.Name = "BTN_MakeChart"
        Me.BTN_MakeChart.Size = New System.Drawing.Size(88, 29)
        Me.BTN_MakeChart.TabIndex = 2
        Me.BTN_MakeChart.Text = "make chart"
        Me.ToolTip1.SetToolTip(Me.BTN_MakeChart, "Build the chart now, using the settings on this page.")
        Me.BTN_MakeChart.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Silver
        Me.GroupBox1.Location = New System.Drawing.Point(13, 340)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(604, 1)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'FormXLSWizardDataGraph2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(627, 611)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSWizardDataGraph2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NUD_Height2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.Panel
    Friend WithEvents CHK_ShowGraph2 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_VS4 As System.Windows.Forms.ComboBox
    Friend WithEvents CB_VS5 As System.Windows.Forms.ComboBox
    Friend WithEvents CB_VS6 As System.Windows.Forms.ComboBox
    Friend WithEvents CHK_Cum4 As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_Cum5 As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_Cum6 As System.Windows.Forms.CheckBox
    Friend WithEvents RB_G2Line As System.Windows.Forms.RadioButton
    Friend WithEvents RB_G2Bar As System.Windows.Forms.RadioButton
    Friend WithEvents RB_G2WideBar As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_Height2 As System.Windows.Forms.Label
    Friend WithEvents NUD_Height2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CHK_Overlay As System.Windows.Forms.CheckBox
    Friend WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BTN_Back As System.Windows.Forms.Button
    Friend WithEvents BTN_Next As System.Windows.Forms.Button
    Friend WithEvents BTN_Cancel As System.Windows.Forms.Button
    Friend WithEvents BTN_MakeChart As System.Windows.Forms.Button
    Friend WithEvents CBLineorpattern3 As System.Windows.Forms.ComboBox
    Friend WithEvents CBLineorpattern2 As System.Windows.Forms.ComboBox
    Friend WithEvents CBLineoorbarpattern1 As System.Windows.Forms.ComboBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents BTNColor3 As System.Windows.Forms.Button
    Friend WithEvents BTNColor2 As System.Windows.Forms.Button
    Friend WithEvents BTNColor1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
