<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSWizardDataGraph1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSWizardDataGraph1))
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BTNColor3 = New System.Windows.Forms.Button()
        Me.BTNColor2 = New System.Windows.Forms.Button()
        Me.BTNColor1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CBLineorpattern3 = New System.Windows.Forms.ComboBox()
        Me.CBLineorpattern2 = New System.Windows.Forms.ComboBox()
        Me.CBLineoorbarpattern1 = New System.Windows.Forms.ComboBox()
        Me.CB_VS1 = New System.Windows.Forms.ComboBox()
        Me.CB_VS2 = New System.Windows.Forms.ComboBox()
        Me.CB_VS3 = New System.Windows.Forms.ComboBox()
        Me.CHK_Cum1 = New System.Windows.Forms.CheckBox()
        Me.CB_Alignment = New System.Windows.Forms.ComboBox()
        Me.CHK_Cum2 = New System.Windows.Forms.CheckBox()
        Me.LBL_Alignment = New System.Windows.Forms.Label()
        Me.CHK_Cum3 = New System.Windows.Forms.CheckBox()
        Me.RB_G1Line = New System.Windows.Forms.RadioButton()
        Me.RB_G1Bar = New System.Windows.Forms.RadioButton()
        Me.RB_G1WideBar = New System.Windows.Forms.RadioButton()
        Me.LBL_Height1 = New System.Windows.Forms.Label()
        Me.NUD_Height1 = New System.Windows.Forms.NumericUpDown()
        Me.CHK_ShowGraph1 = New System.Windows.Forms.CheckBox()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BTN_Back = New System.Windows.Forms.Button()
        Me.BTN_Next = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_MakeChart = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NUD_Height1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.BTNColor3)
        Me.GroupBox1.Controls.Add(Me.BTNColor2)
        Me.GroupBox1.Controls.Add(Me.BTNColor1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CBLineorpattern3)
        Me.GroupBox1.Controls.Add(Me.CBLineorpattern2)
        Me.GroupBox1.Controls.Add(Me.CBLineoorbarpattern1)
        Me.GroupBox1.Controls.Add(Me.CB_VS1)
        Me.GroupBox1.Controls.Add(Me.CB_VS2)
        Me.GroupBox1.Controls.Add(Me.CB_VS3)
        Me.GroupBox1.Controls.Add(Me.CHK_Cum1)
        Me.GroupBox1.Controls.Add(Me.CB_Alignment)
        Me.GroupBox1.Controls.Add(Me.CHK_Cum2)
        Me.GroupBox1.Controls.Add(Me.LBL_Alignment)
        Me.GroupBox1.Controls.Add(Me.CHK_Cum3)
        Me.GroupBox1.Controls.Add(Me.RB_G1Line)
        Me.GroupBox1.Controls.Add(Me.RB_G1Bar)
        Me.GroupBox1.Controls.Add(Me.RB_G1WideBar)
        Me.GroupBox1.Controls.Add(Me.LBL_Height1)
        Me.GroupBox1.Controls.Add(Me.NUD_Height1)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 366)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(603, 206)
        Me.GroupBox1.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(42, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 18)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Fields to graph"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(42, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 18)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Graph type"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(499, 8)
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
        Me.BTNColor3.Location = New System.Drawing.Point(502, 102)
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
        Me.BTNColor2.Location = New System.Drawing.Point(502, 68)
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
        Me.BTNColor1.Location = New System.Drawing.Point(502, 36)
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
        Me.Label1.Location = New System.Drawing.Point(346, 8)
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
        Me.CBLineorpattern3.Location = New System.Drawing.Point(343, 100)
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
        Me.CBLineorpattern2.Location = New System.Drawing.Point(343, 68)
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
        Me.CBLineoorbarpattern1.Location = New System.Drawing.Point(343, 34)
        Me.CBLineoorbarpattern1.Name = "CBLineoorbarpattern1"
        Me.CBLineoorbarpattern1.Size = New System.Drawing.Size(141, 25)
        Me.CBLineoorbarpattern1.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CBLineoorbarpattern1, "The line or bar pattern to draw the first series with.")
        '
        'CB_VS1
        '
        Me.CB_VS1.BackColor = System.Drawing.SystemColors.Window
        Me.CB_VS1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_VS1.FormattingEnabled = True
        Me.CB_VS1.Location = New System.Drawing.Point(42, 36)
        Me.CB_VS1.Name = "CB_VS1"
        Me.CB_VS1.Size = New System.Drawing.Size(177, 25)
        Me.CB_VS1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CB_VS1, "The spreadsheet column to plot as the first series.")
        '
        'CB_VS2
        '
        Me.CB_VS2.BackColor = System.Drawing.SystemColors.Window
        Me.CB_VS2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_VS2.FormattingEnabled = True
        Me.CB_VS2.Location = New System.Drawing.Point(42, 68)
        Me.CB_VS2.Name = "CB_VS2"
        Me.CB_VS2.Size = New System.Drawing.Size(177, 25)
        Me.CB_VS2.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CB_VS2, "The spreadsheet column to plot as the second series.")
        '
        'CB_VS3
        '
        Me.CB_VS3.BackColor = System.Drawing.SystemColors.Window
        Me.CB_VS3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_VS3.FormattingEnabled = True
        Me.CB_VS3.Location = New System.Drawing.Point(42, 100)
        Me.CB_VS3.Name = "CB_VS3"
        Me.CB_VS3.Size = New System.Drawing.Size(177, 25)
        Me.CB_VS3.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.CB_VS3, "The spreadsheet column to plot as the third series.")
        '
        'CHK_Cum1
        '
        Me.CHK_Cum1.AutoSize = True
        Me.CHK_Cum1.Location = New System.Drawing.Point(225, 38)
        Me.CHK_Cum1.Name = "CHK_Cum1"
        Me.CHK_Cum1.Size = New System.Drawing.Size(90, 21)
        Me.CHK_Cum1.TabIndex = 4
        Me.CHK_Cum1.Text = "Cumulative"
        Me.ToolTip1.SetToolTip(Me.CHK_Cum1, "Plot the first series as a running total rather than a value per period.")
        Me.CHK_Cum1.UseVisualStyleBackColor = True
        '
        'CB_Alignment
        '
        Me.CB_Alignment.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Alignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Alignment.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.CB_Alignment.FormattingEnabled = True
        Me.CB_Alignment.Location = New System.Drawing.Point(343, 161)
        Me.CB_Alignment.Name = "CB_Alignment"
        Me.CB_Alignment.Size = New System.Drawing.Size(107, 25)
        Me.CB_Alignment.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.CB_Alignment, "The time period each plotted point covers: daily, weekly, monthly and so on.")
        '
        'CHK_Cum2
        '
        Me.CHK_Cum2.AutoSize = True
        Me.CHK_Cum2.Location = New System.Drawing.Point(225, 70)
        Me.CHK_Cum2.Name = "CHK_Cum2"
        Me.CHK_Cum2.Size = New System.Drawing.Size(90, 21)
        Me.CHK_Cum2.TabIndex = 8
        Me.CHK_Cum2.Text = "Cumulative"
        Me.ToolTip1.SetToolTip(Me.CHK_Cum2, "Plot the second series as a running total rather than a value per period.")
        Me.CHK_Cum2.UseVisualStyleBackColor = True
        '
        'LBL_Alignment
        '
        Me.LBL_Alignment.AutoSize = True
        Me.LBL_Alignment.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_Alignment.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LBL_Alignment.Location = New System.Drawing.Point(340, 136)
        Me.LBL_Alignment.Name = "LBL_Alignment"
        Me.LBL_Alignment.Size = New System.Drawing.Size(83, 18)
        Me.LBL_Alignment.TabIndex = 19
        Me.LBL_Alignment.Text = "Time period"
        '
        'CHK_Cum3
        '
        Me.CHK_Cum3.AutoSize = True
        Me.CHK_Cum3.Location = New System.Drawing.Point(225, 104)
        Me.CHK_Cum3.Name = "CHK_Cum3"
        Me.CHK_Cum3.Size = New System.Drawing.Size(90, 21)
        Me.CHK_Cum3.TabIndex = 12
        Me.CHK_Cum3.Text = "Cumulative"
        Me.ToolTip1.SetToolTip(Me.CHK_Cum3, "Plot the third series as a running total rather than a value per period.")
        Me.CHK_Cum3.UseVisualStyleBackColor = True
        '
        'RB_G1Line
        '
        Me.RB_G1Line.AutoSize = True
        Me.RB_G1Line.Location = New System.Drawing.Point(41, 162)
        Me.RB_G1Line.Name = "RB_G1Line"
        Me.RB_G1Line.Size = New System.Drawing.Size(49, 21)
        Me.RB_G1Line.TabIndex = 15
        Me.RB_G1Line.TabStop = True
        Me.RB_G1Line.Text = "Line"
        Me.ToolTip1.SetToolTip(Me.RB_G1Line, "Draw this graph as lines.")
        Me.RB_G1Line.UseVisualStyleBackColor = True
        '
        'RB_G1Bar
        '
        Me.RB_G1Bar.AutoSize = True
        Me.RB_G1Bar.Location = New System.Drawing.Point(96, 162)
        Me.RB_G1Bar.Name = "RB_G1Bar"
        Me.RB_G1Bar.Size = New System.Drawing.Size(45, 21)
        Me.RB_G1Bar.TabIndex = 16
        Me.RB_G1Bar.Text = "Bar"
        Me.ToolTip1.SetToolTip(Me.RB_G1Bar, "Draw this graph as bars.")
        Me.RB_G1Bar.UseVisualStyleBackColor = True
        '
        'RB_G1WideBar
        '
        Me.RB_G1WideBar.AutoSize = True
        Me.RB_G1WideBar.Location = New System.Drawing.Point(147, 162)
        Me.RB_G1WideBar.Name = "RB_G1WideBar"
        Me.RB_G1WideBar.Size = New System.Drawing.Size(80, 21)
        Me.RB_G1WideBar.TabIndex = 17
        Me.RB_G1WideBar.Text = "Wide bar"
        Me.ToolTip1.SetToolTip(Me.RB_G1WideBar, "Draw this graph as wide bars.")
        Me.RB_G1WideBar.UseVisualStyleBackColor = True
        '
        'LBL_Height1
        '
        Me.LBL_Height1.AutoSize = True
        Me.LBL_Height1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_Height1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LBL_Height1.Location = New System.Drawing.Point(472, 136)
        Me.LBL_Height1.Name = "LBL_Height1"
        Me.LBL_Height1.Size = New System.Drawing.Size(102, 18)
        Me.LBL_Height1.TabIndex = 21
        Me.LBL_Height1.Text = "Height (inches)"
        '
        'NUD_Height1
        '
        Me.NUD_Height1.DecimalPlaces = 2
        Me.NUD_Height1.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NUD_Height1.Location = New System.Drawing.Point(475, 161)
        Me.NUD_Height1.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NUD_Height1.Minimum = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NUD_Height1.Name = "NUD_Height1"
        Me.NUD_Height1.Size = New System.Drawing.Size(91, 25)
        Me.NUD_Height1.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.NUD_Height1, "How tall the graph is, in inches.")
        Me.NUD_Height1.Value = New Decimal(New Integer() {15, 0, 0, 65536})
        '
        'CHK_ShowGraph1
        '
        Me.CHK_ShowGraph1.AutoSize = True
        Me.CHK_ShowGraph1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.CHK_ShowGraph1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CHK_ShowGraph1.Location = New System.Drawing.Point(56, 343)
        Me.CHK_ShowGraph1.Name = "CHK_ShowGraph1"
        Me.CHK_ShowGraph1.Size = New System.Drawing.Size(109, 22)
        Me.CHK_ShowGraph1.TabIndex = 0
        Me.CHK_ShowGraph1.Text = "Show graph 1"
        Me.ToolTip1.SetToolTip(Me.CHK_ShowGraph1, "Draw this graph below the schedule. Clear it and the next graph page is skipped.")
        Me.CHK_ShowGraph1.UseVisualStyleBackColor = True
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
        Me.Label3.Size = New System.Drawing.Size(142, 30)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Add a graph"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Silver
        Me.GroupBox2.Location = New System.Drawing.Point(12, 340)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(604, 1)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'FormXLSWizardDataGraph1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(627, 611)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CHK_ShowGraph1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSWizardDataGraph1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NUD_Height1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents CHK_ShowGraph1 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_VS1 As ComboBox
    Friend WithEvents CB_VS2 As ComboBox
    Friend WithEvents CB_VS3 As ComboBox
    Friend WithEvents CHK_Cum1 As CheckBox
    Friend WithEvents CHK_Cum2 As CheckBox
    Friend WithEvents CHK_Cum3 As CheckBox
    Friend WithEvents RB_G1Line As RadioButton
    Friend WithEvents RB_G1Bar As RadioButton
    Friend WithEvents RB_G1WideBar As RadioButton
    Friend WithEvents LBL_Height1 As Label
    Friend WithEvents NUD_Height1 As NumericUpDown
    Friend WithEvents LBL_Alignment As Label
    Friend WithEvents CB_Alignment As ComboBox
    Friend WithEvents Picture1 As PictureBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents BTN_Back As Button
    Friend WithEvents BTN_Next As Button
    Friend WithEvents BTN_Cancel As Button
    Friend WithEvents BTN_MakeChart As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents BTNColor3 As Button
    Friend WithEvents BTNColor2 As Button
    Friend WithEvents BTNColor1 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents CBLineorpattern3 As ComboBox
    Friend WithEvents CBLineorpattern2 As ComboBox
    Friend WithEvents CBLineoorbarpattern1 As ComboBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
End Class
