<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOptionalSymbology
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOptionalSymbology))
        Me.PICganttoptionalconnector2 = New System.Windows.Forms.PictureBox()
        Me.PICGanttOptionalSymbols4Type = New System.Windows.Forms.PictureBox()
        Me.PICganttoptionalconnector1 = New System.Windows.Forms.PictureBox()
        Me.SymbolTextLabel4 = New System.Windows.Forms.Label()
        Me.SymbolTextLabel3 = New System.Windows.Forms.Label()
        Me.PICGanttOptionalSymbols5Type = New System.Windows.Forms.PictureBox()
        Me.PICganttoptionalconnector3 = New System.Windows.Forms.PictureBox()
        Me.PICGanttOptionalSymbols6Type = New System.Windows.Forms.PictureBox()
        Me.SymbolTextLabel6 = New System.Windows.Forms.Label()
        Me.SymbolTextLabel5 = New System.Windows.Forms.Label()
        Me.PICGanttOptionalSymbols7Type = New System.Windows.Forms.PictureBox()
        Me.PICganttoptionalconnector4 = New System.Windows.Forms.PictureBox()
        Me.PICGanttOptionalSymbols8Type = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.Panel()
        Me.CBGanttOptionalSymbolsField7 = New System.Windows.Forms.ComboBox()
        Me.CBGanttOptionalSymbolsField8 = New System.Windows.Forms.ComboBox()
        Me.CHKGanttShowOptionalBar4 = New System.Windows.Forms.CheckBox()
        Me.CBganttoptionalSymbolText7 = New System.Windows.Forms.ComboBox()
        Me.CBganttoptionalSymbolText8 = New System.Windows.Forms.ComboBox()
        Me.LabelSet4 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.Panel()
        Me.CBganttoptionalSymbolText5 = New System.Windows.Forms.ComboBox()
        Me.CBGanttOptionalSymbolsField5 = New System.Windows.Forms.ComboBox()
        Me.CBGanttOptionalSymbolsField6 = New System.Windows.Forms.ComboBox()
        Me.CHKGanttShowOptionalBar3 = New System.Windows.Forms.CheckBox()
        Me.CBganttoptionalSymbolText6 = New System.Windows.Forms.ComboBox()
        Me.LabelSet3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.CBGanttOptionalSymbolsField3 = New System.Windows.Forms.ComboBox()
        Me.CBGanttOptionalSymbolsField4 = New System.Windows.Forms.ComboBox()
        Me.PICGanttOptionalSymbols3Type = New System.Windows.Forms.PictureBox()
        Me.CHKGanttShowOptionalBar2 = New System.Windows.Forms.CheckBox()
        Me.CBganttoptionalSymbolText3 = New System.Windows.Forms.ComboBox()
        Me.CBganttoptionalSymbolText4 = New System.Windows.Forms.ComboBox()
        Me.LabelSet2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.CBGanttOptionalSymbolsField1 = New System.Windows.Forms.ComboBox()
        Me.CBGanttOptionalSymbolsField2 = New System.Windows.Forms.ComboBox()
        Me.PICGanttOptionalSymbols1Type = New System.Windows.Forms.PictureBox()
        Me.PICGanttOptionalSymbols2Type = New System.Windows.Forms.PictureBox()
        Me.CHKGanttShowOptionalBar1 = New System.Windows.Forms.CheckBox()
        Me.CBganttoptionalSymbolText1 = New System.Windows.Forms.ComboBox()
        Me.CBganttoptionalSymbolText2 = New System.Windows.Forms.ComboBox()
        Me.SymbolTextLabel1 = New System.Windows.Forms.Label()
        Me.SymbolTextlabel2 = New System.Windows.Forms.Label()
        Me.LabelSet1 = New System.Windows.Forms.Label()
        Me.RBShowThisSymbologyOnly = New System.Windows.Forms.RadioButton()
        Me.RBShowOptionAndNormal = New System.Windows.Forms.RadioButton()
        Me.CHKNumberfieldforstatus = New System.Windows.Forms.CheckBox()
        Me.CHKDateFieldForStatus = New System.Windows.Forms.CheckBox()
        Me.CBPercentCompleteField = New System.Windows.Forms.ComboBox()
        Me.CBGanttDateStatusField = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LBLHeading = New System.Windows.Forms.Label()
        Me.GroupBox1_Rule = New System.Windows.Forms.Panel()
        Me.GroupBox2_Rule = New System.Windows.Forms.Panel()
        Me.GroupBox3_Rule = New System.Windows.Forms.Panel()
        Me.GroupBox4_Rule = New System.Windows.Forms.Panel()
        CType(Me.PICganttoptionalconnector2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICGanttOptionalSymbols4Type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICganttoptionalconnector1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICGanttOptionalSymbols5Type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICganttoptionalconnector3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICGanttOptionalSymbols6Type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICGanttOptionalSymbols7Type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICganttoptionalconnector4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICGanttOptionalSymbols8Type, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PICGanttOptionalSymbols3Type, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PICGanttOptionalSymbols1Type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICGanttOptionalSymbols2Type, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PICganttoptionalconnector2
        '
        Me.PICganttoptionalconnector2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICganttoptionalconnector2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PICganttoptionalconnector2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICganttoptionalconnector2.ErrorImage = Nothing
        Me.PICganttoptionalconnector2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICganttoptionalconnector2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICganttoptionalconnector2.Location = New System.Drawing.Point(266, 39)
        Me.PICganttoptionalconnector2.Name = "PICganttoptionalconnector2"
        Me.PICganttoptionalconnector2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICganttoptionalconnector2.Size = New System.Drawing.Size(106, 21)
        Me.PICganttoptionalconnector2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICganttoptionalconnector2.TabIndex = 4
        Me.PICganttoptionalconnector2.TabStop = False
        Me.PICganttoptionalconnector2.Tag = "ganttoptionalconnector2"
        '
        'PICGanttOptionalSymbols4Type
        '
        Me.PICGanttOptionalSymbols4Type.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICGanttOptionalSymbols4Type.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PICGanttOptionalSymbols4Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICGanttOptionalSymbols4Type.ErrorImage = Nothing
        Me.PICGanttOptionalSymbols4Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICGanttOptionalSymbols4Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICGanttOptionalSymbols4Type.Location = New System.Drawing.Point(417, 38)
        Me.PICGanttOptionalSymbols4Type.Name = "PICGanttOptionalSymbols4Type"
        Me.PICGanttOptionalSymbols4Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICGanttOptionalSymbols4Type.Size = New System.Drawing.Size(23, 23)
        Me.PICGanttOptionalSymbols4Type.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICGanttOptionalSymbols4Type.TabIndex = 5
        Me.PICGanttOptionalSymbols4Type.TabStop = False
        Me.PICGanttOptionalSymbols4Type.Tag = "GanttOptionalSymbols4Type"
        '
        'PICganttoptionalconnector1
        '
        Me.PICganttoptionalconnector1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICganttoptionalconnector1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PICganttoptionalconnector1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICganttoptionalconnector1.ErrorImage = Nothing
        Me.PICganttoptionalconnector1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICganttoptionalconnector1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICganttoptionalconnector1.Location = New System.Drawing.Point(266, 39)
        Me.PICganttoptionalconnector1.Name = "PICganttoptionalconnector1"
        Me.PICganttoptionalconnector1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICganttoptionalconnector1.Size = New System.Drawing.Size(106, 21)
        Me.PICganttoptionalconnector1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICganttoptionalconnector1.TabIndex = 4
        Me.PICganttoptionalconnector1.TabStop = False
        Me.PICganttoptionalconnector1.Tag = "ganttoptionalconnector1"
        '
        'SymbolTextLabel4
        '
        Me.SymbolTextLabel4.AutoSize = True
        Me.SymbolTextLabel4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.SymbolTextLabel4.Location = New System.Drawing.Point(409, 68)
        Me.SymbolTextLabel4.Name = "SymbolTextLabel4"
        Me.SymbolTextLabel4.Size = New System.Drawing.Size(28, 15)
        Me.SymbolTextLabel4.TabIndex = 9
        Me.SymbolTextLabel4.Text = "Text"
        '
        'SymbolTextLabel3
        '
        Me.SymbolTextLabel3.AutoSize = True
        Me.SymbolTextLabel3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.SymbolTextLabel3.Location = New System.Drawing.Point(22, 68)
        Me.SymbolTextLabel3.Name = "SymbolTextLabel3"
        Me.SymbolTextLabel3.Size = New System.Drawing.Size(28, 15)
        Me.SymbolTextLabel3.TabIndex = 7
        Me.SymbolTextLabel3.Text = "Text"
        '
        'PICGanttOptionalSymbols5Type
        '
        Me.PICGanttOptionalSymbols5Type.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICGanttOptionalSymbols5Type.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PICGanttOptionalSymbols5Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICGanttOptionalSymbols5Type.ErrorImage = Nothing
        Me.PICGanttOptionalSymbols5Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICGanttOptionalSymbols5Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICGanttOptionalSymbols5Type.Location = New System.Drawing.Point(30, 38)
        Me.PICGanttOptionalSymbols5Type.Name = "PICGanttOptionalSymbols5Type"
        Me.PICGanttOptionalSymbols5Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICGanttOptionalSymbols5Type.Size = New System.Drawing.Size(23, 23)
        Me.PICGanttOptionalSymbols5Type.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICGanttOptionalSymbols5Type.TabIndex = 1
        Me.PICGanttOptionalSymbols5Type.TabStop = False
        Me.PICGanttOptionalSymbols5Type.Tag = "GanttOptionalSymbols3Type"
        '
        'PICganttoptionalconnector3
        '
        Me.PICganttoptionalconnector3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICganttoptionalconnector3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PICganttoptionalconnector3.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICganttoptionalconnector3.ErrorImage = Nothing
        Me.PICganttoptionalconnector3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICganttoptionalconnector3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICganttoptionalconnector3.Location = New System.Drawing.Point(266, 39)
        Me.PICganttoptionalconnector3.Name = "PICganttoptionalconnector3"
        Me.PICganttoptionalconnector3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICganttoptionalconnector3.Size = New System.Drawing.Size(106, 21)
        Me.PICganttoptionalconnector3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICganttoptionalconnector3.TabIndex = 4
        Me.PICganttoptionalconnector3.TabStop = False
        Me.PICganttoptionalconnector3.Tag = "ganttoptionalconnector2"
        '
        'PICGanttOptionalSymbols6Type
        '
        Me.PICGanttOptionalSymbols6Type.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICGanttOptionalSymbols6Type.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PICGanttOptionalSymbols6Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICGanttOptionalSymbols6Type.ErrorImage = Nothing
        Me.PICGanttOptionalSymbols6Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICGanttOptionalSymbols6Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICGanttOptionalSymbols6Type.Location = New System.Drawing.Point(417, 38)
        Me.PICGanttOptionalSymbols6Type.Name = "PICGanttOptionalSymbols6Type"
        Me.PICGanttOptionalSymbols6Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICGanttOptionalSymbols6Type.Size = New System.Drawing.Size(23, 23)
        Me.PICGanttOptionalSymbols6Type.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICGanttOptionalSymbols6Type.TabIndex = 5
        Me.PICGanttOptionalSymbols6Type.TabStop = False
        Me.PICGanttOptionalSymbols6Type.Tag = "GanttOptionalSymbols4Type"
        '
        'SymbolTextLabel6
        '
        Me.SymbolTextLabel6.AutoSize = True
        Me.SymbolTextLabel6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.SymbolTextLabel6.Location = New System.Drawing.Point(409, 68)
        Me.SymbolTextLabel6.Name = "SymbolTextLabel6"
        Me.SymbolTextLabel6.Size = New System.Drawing.Size(28, 15)
        Me.SymbolTextLabel6.TabIndex = 9
        Me.SymbolTextLabel6.Text = "Text"
        '
        'SymbolTextLabel5
        '
        Me.SymbolTextLabel5.AutoSize = True
        Me.SymbolTextLabel5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.SymbolTextLabel5.Location = New System.Drawing.Point(22, 68)
        Me.SymbolTextLabel5.Name = "SymbolTextLabel5"
        Me.SymbolTextLabel5.Size = New System.Drawing.Size(28, 15)
        Me.SymbolTextLabel5.TabIndex = 7
        Me.SymbolTextLabel5.Text = "Text"
        '
        'PICGanttOptionalSymbols7Type
        '
        Me.PICGanttOptionalSymbols7Type.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICGanttOptionalSymbols7Type.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PICGanttOptionalSymbols7Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICGanttOptionalSymbols7Type.ErrorImage = Nothing
        Me.PICGanttOptionalSymbols7Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICGanttOptionalSymbols7Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICGanttOptionalSymbols7Type.Location = New System.Drawing.Point(30, 38)
        Me.PICGanttOptionalSymbols7Type.Name = "PICGanttOptionalSymbols7Type"
        Me.PICGanttOptionalSymbols7Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICGanttOptionalSymbols7Type.Size = New System.Drawing.Size(23, 23)
        Me.PICGanttOptionalSymbols7Type.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICGanttOptionalSymbols7Type.TabIndex = 1
        Me.PICGanttOptionalSymbols7Type.TabStop = False
        Me.PICGanttOptionalSymbols7Type.Tag = "GanttOptionalSymbols3Type"
        '
        'PICganttoptionalconnector4
        '
        Me.PICganttoptionalconnector4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICganttoptionalconnector4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PICganttoptionalconnector4.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICganttoptionalconnector4.ErrorImage = Nothing
        Me.PICganttoptionalconnector4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICganttoptionalconnector4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICganttoptionalconnector4.Location = New System.Drawing.Point(266, 39)
        Me.PICganttoptionalconnector4.Name = "PICganttoptionalconnector4"
        Me.PICganttoptionalconnector4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICganttoptionalconnector4.Size = New System.Drawing.Size(106, 21)
        Me.PICganttoptionalconnector4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICganttoptionalconnector4.TabIndex = 4
        Me.PICganttoptionalconnector4.TabStop = False
        Me.PICganttoptionalconnector4.Tag = "ganttoptionalconnector2"
        '
        'PICGanttOptionalSymbols8Type
        '
        Me.PICGanttOptionalSymbols8Type.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICGanttOptionalSymbols8Type.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PICGanttOptionalSymbols8Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICGanttOptionalSymbols8Type.ErrorImage = Nothing
        Me.PICGanttOptionalSymbols8Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICGanttOptionalSymbols8Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICGanttOptionalSymbols8Type.Location = New System.Drawing.Point(417, 38)
        Me.PICGanttOptionalSymbols8Type.Name = "PICGanttOptionalSymbols8Type"
        Me.PICGanttOptionalSymbols8Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICGanttOptionalSymbols8Type.Size = New System.Drawing.Size(23, 23)
        Me.PICGanttOptionalSymbols8Type.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICGanttOptionalSymbols8Type.TabIndex = 5
        Me.PICGanttOptionalSymbols8Type.TabStop = False
        Me.PICGanttOptionalSymbols8Type.Tag = "GanttOptionalSymbols4Type"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label6.Location = New System.Drawing.Point(409, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 15)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Text"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label5.Location = New System.Drawing.Point(22, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 15)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Text"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.White
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Picture1.Controls.Add(Me.Label2)
        Me.Picture1.Controls.Add(Me.Label1)
        Me.Picture1.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Picture1.Controls.Add(Me.GroupBox4)
        Me.Picture1.Controls.Add(Me.GroupBox3)
        Me.Picture1.Controls.Add(Me.GroupBox2)
        Me.Picture1.Controls.Add(Me.GroupBox1)
        Me.Picture1.Controls.Add(Me.RBShowThisSymbologyOnly)
        Me.Picture1.Controls.Add(Me.RBShowOptionAndNormal)
        Me.Picture1.Controls.Add(Me.CHKNumberfieldforstatus)
        Me.Picture1.Controls.Add(Me.CHKDateFieldForStatus)
        Me.Picture1.Controls.Add(Me.CBPercentCompleteField)
        Me.Picture1.Controls.Add(Me.CBGanttDateStatusField)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(10, 46)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(641, 569)
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(300, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(316, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Optional Symbols and Bars (Check to include the bar)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(59, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(295, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Change symbols and bars as needed after import."
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(287, 532)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 12
        Me.WIZFINISHBUTTON.Text = "finish"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Keep these optional symbols and go back.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.CBGanttOptionalSymbolsField7)
        Me.GroupBox4.Controls.Add(Me.CBGanttOptionalSymbolsField8)
        Me.GroupBox4.Controls.Add(Me.PICGanttOptionalSymbols7Type)
        Me.GroupBox4.Controls.Add(Me.PICganttoptionalconnector4)
        Me.GroupBox4.Controls.Add(Me.PICGanttOptionalSymbols8Type)
        Me.GroupBox4.Controls.Add(Me.CHKGanttShowOptionalBar4)
        Me.GroupBox4.Controls.Add(Me.CBganttoptionalSymbolText7)
        Me.GroupBox4.Controls.Add(Me.CBganttoptionalSymbolText8)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.LabelSet4)
        Me.GroupBox4.Controls.Add(Me.GroupBox4_Rule)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 378)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(627, 95)
        Me.GroupBox4.TabIndex = 7
        '
        'CBGanttOptionalSymbolsField7
        '
        Me.CBGanttOptionalSymbolsField7.BackColor = System.Drawing.SystemColors.Window
        Me.CBGanttOptionalSymbolsField7.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBGanttOptionalSymbolsField7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBGanttOptionalSymbolsField7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBGanttOptionalSymbolsField7.Location = New System.Drawing.Point(55, 38)
        Me.CBGanttOptionalSymbolsField7.Name = "CBGanttOptionalSymbolsField7"
        Me.CBGanttOptionalSymbolsField7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBGanttOptionalSymbolsField7.Size = New System.Drawing.Size(170, 22)
        Me.CBGanttOptionalSymbolsField7.TabIndex = 2
        Me.CBGanttOptionalSymbolsField7.Tag = "GanttOptionalSymbols3"
        Me.ToolTip1.SetToolTip(Me.CBGanttOptionalSymbolsField7, "The Microsoft Project date field this optional symbol is placed on.")
        '
        'CBGanttOptionalSymbolsField8
        '
        Me.CBGanttOptionalSymbolsField8.BackColor = System.Drawing.SystemColors.Window
        Me.CBGanttOptionalSymbolsField8.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBGanttOptionalSymbolsField8.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBGanttOptionalSymbolsField8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBGanttOptionalSymbolsField8.Location = New System.Drawing.Point(443, 38)
        Me.CBGanttOptionalSymbolsField8.Name = "CBGanttOptionalSymbolsField8"
        Me.CBGanttOptionalSymbolsField8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBGanttOptionalSymbolsField8.Size = New System.Drawing.Size(170, 22)
        Me.CBGanttOptionalSymbolsField8.TabIndex = 6
        Me.CBGanttOptionalSymbolsField8.Tag = "GanttOptionalSymbols4"
        Me.ToolTip1.SetToolTip(Me.CBGanttOptionalSymbolsField8, "The Microsoft Project date field this optional symbol is placed on.")
        '
        'CHKGanttShowOptionalBar4
        '
        Me.CHKGanttShowOptionalBar4.BackColor = System.Drawing.Color.Transparent
        Me.CHKGanttShowOptionalBar4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKGanttShowOptionalBar4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKGanttShowOptionalBar4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKGanttShowOptionalBar4.Location = New System.Drawing.Point(245, 41)
        Me.CHKGanttShowOptionalBar4.Name = "CHKGanttShowOptionalBar4"
        Me.CHKGanttShowOptionalBar4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKGanttShowOptionalBar4.Size = New System.Drawing.Size(16, 17)
        Me.CHKGanttShowOptionalBar4.TabIndex = 3
        Me.CHKGanttShowOptionalBar4.Tag = "GanttShowOptionalBar2"
        Me.ToolTip1.SetToolTip(Me.CHKGanttShowOptionalBar4, "Add a bar between the two symbols.")
        Me.CHKGanttShowOptionalBar4.UseVisualStyleBackColor = False
        '
        'CBganttoptionalSymbolText7
        '
        Me.CBganttoptionalSymbolText7.BackColor = System.Drawing.SystemColors.Window
        Me.CBganttoptionalSymbolText7.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBganttoptionalSymbolText7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBganttoptionalSymbolText7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBganttoptionalSymbolText7.Location = New System.Drawing.Point(55, 64)
        Me.CBganttoptionalSymbolText7.Name = "CBganttoptionalSymbolText7"
        Me.CBganttoptionalSymbolText7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBganttoptionalSymbolText7.Size = New System.Drawing.Size(170, 22)
        Me.CBganttoptionalSymbolText7.TabIndex = 8
        Me.CBganttoptionalSymbolText7.Tag = "GanttOptionalSymbols1"
        Me.ToolTip1.SetToolTip(Me.CBganttoptionalSymbolText7, "The Microsoft Project field to print as text beside this optional symbol.")
        '
        'CBganttoptionalSymbolText8
        '
        Me.CBganttoptionalSymbolText8.BackColor = System.Drawing.SystemColors.Window
        Me.CBganttoptionalSymbolText8.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBganttoptionalSymbolText8.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBganttoptionalSymbolText8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBganttoptionalSymbolText8.Location = New System.Drawing.Point(443, 64)
        Me.CBganttoptionalSymbolText8.Name = "CBganttoptionalSymbolText8"
        Me.CBganttoptionalSymbolText8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBganttoptionalSymbolText8.Size = New System.Drawing.Size(170, 22)
        Me.CBganttoptionalSymbolText8.TabIndex = 10
        Me.CBganttoptionalSymbolText8.Tag = "GanttOptionalSymbols1"
        Me.ToolTip1.SetToolTip(Me.CBganttoptionalSymbolText8, "The Microsoft Project field to print as text beside this optional symbol.")
        '
        'LabelSet4
        '
        Me.LabelSet4.AutoSize = True
        Me.LabelSet4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelSet4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LabelSet4.Location = New System.Drawing.Point(4, 0)
        Me.LabelSet4.Name = "LabelSet4"
        Me.LabelSet4.Size = New System.Drawing.Size(110, 15)
        Me.LabelSet4.TabIndex = 0
        Me.LabelSet4.Text = "This set - comment"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.CBganttoptionalSymbolText5)
        Me.GroupBox3.Controls.Add(Me.CBGanttOptionalSymbolsField5)
        Me.GroupBox3.Controls.Add(Me.CBGanttOptionalSymbolsField6)
        Me.GroupBox3.Controls.Add(Me.PICGanttOptionalSymbols5Type)
        Me.GroupBox3.Controls.Add(Me.PICganttoptionalconnector3)
        Me.GroupBox3.Controls.Add(Me.PICGanttOptionalSymbols6Type)
        Me.GroupBox3.Controls.Add(Me.CHKGanttShowOptionalBar3)
        Me.GroupBox3.Controls.Add(Me.CBganttoptionalSymbolText6)
        Me.GroupBox3.Controls.Add(Me.SymbolTextLabel6)
        Me.GroupBox3.Controls.Add(Me.SymbolTextLabel5)
        Me.GroupBox3.Controls.Add(Me.LabelSet3)
        Me.GroupBox3.Controls.Add(Me.GroupBox3_Rule)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 282)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(627, 95)
        Me.GroupBox3.TabIndex = 6
        '
        'CBganttoptionalSymbolText5
        '
        Me.CBganttoptionalSymbolText5.BackColor = System.Drawing.SystemColors.Window
        Me.CBganttoptionalSymbolText5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBganttoptionalSymbolText5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBganttoptionalSymbolText5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBganttoptionalSymbolText5.Location = New System.Drawing.Point(55, 64)
        Me.CBganttoptionalSymbolText5.Name = "CBganttoptionalSymbolText5"
        Me.CBganttoptionalSymbolText5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBganttoptionalSymbolText5.Size = New System.Drawing.Size(170, 22)
        Me.CBganttoptionalSymbolText5.TabIndex = 8
        Me.CBganttoptionalSymbolText5.Tag = "GanttOptionalSymbols1"
        Me.ToolTip1.SetToolTip(Me.CBganttoptionalSymbolText5, "The Microsoft Project field to print as text beside this optional symbol.")
        '
        'CBGanttOptionalSymbolsField5
        '
        Me.CBGanttOptionalSymbolsField5.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.CBGanttOptionalSymbolsField5.BackColor = System.Drawing.SystemColors.Window
        Me.CBGanttOptionalSymbolsField5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBGanttOptionalSymbolsField5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBGanttOptionalSymbolsField5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBGanttOptionalSymbolsField5.Location = New System.Drawing.Point(55, 38)
        Me.CBGanttOptionalSymbolsField5.Name = "CBGanttOptionalSymbolsField5"
        Me.CBGanttOptionalSymbolsField5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBGanttOptionalSymbolsField5.Size = New System.Drawing.Size(170, 22)
        Me.CBGanttOptionalSymbolsField5.TabIndex = 2
        Me.CBGanttOptionalSymbolsField5.Tag = "GanttOptionalSymbols3"
        Me.ToolTip1.SetToolTip(Me.CBGanttOptionalSymbolsField5, "The Microsoft Project date field this optional symbol is placed on.")
        '
        'CBGanttOptionalSymbolsField6
        '
        Me.CBGanttOptionalSymbolsField6.BackColor = System.Drawing.SystemColors.Window
        Me.CBGanttOptionalSymbolsField6.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBGanttOptionalSymbolsField6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBGanttOptionalSymbolsField6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBGanttOptionalSymbolsField6.Location = New System.Drawing.Point(443, 38)
        Me.CBGanttOptionalSymbolsField6.Name = "CBGanttOptionalSymbolsField6"
        Me.CBGanttOptionalSymbolsField6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBGanttOptionalSymbolsField6.Size = New System.Drawing.Size(170, 22)
        Me.CBGanttOptionalSymbolsField6.TabIndex = 6
        Me.CBGanttOptionalSymbolsField6.Tag = "GanttOptionalSymbols4"
        Me.ToolTip1.SetToolTip(Me.CBGanttOptionalSymbolsField6, "The Microsoft Project date field this optional symbol is placed on.")
        '
        'CHKGanttShowOptionalBar3
        '
        Me.CHKGanttShowOptionalBar3.BackColor = System.Drawing.Color.Transparent
        Me.CHKGanttShowOptionalBar3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKGanttShowOptionalBar3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKGanttShowOptionalBar3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKGanttShowOptionalBar3.Location = New System.Drawing.Point(245, 41)
        Me.CHKGanttShowOptionalBar3.Name = "CHKGanttShowOptionalBar3"
        Me.CHKGanttShowOptionalBar3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKGanttShowOptionalBar3.Size = New System.Drawing.Size(16, 17)
        Me.CHKGanttShowOptionalBar3.TabIndex = 3
        Me.CHKGanttShowOptionalBar3.Tag = "GanttShowOptionalBar2"
        Me.ToolTip1.SetToolTip(Me.CHKGanttShowOptionalBar3, "Add a bar between the two symbols.")
        Me.CHKGanttShowOptionalBar3.UseVisualStyleBackColor = False
        '
        'CBganttoptionalSymbolText6
        '
        Me.CBganttoptionalSymbolText6.BackColor = System.Drawing.SystemColors.Window
        Me.CBganttoptionalSymbolText6.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBganttoptionalSymbolText6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBganttoptionalSymbolText6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBganttoptionalSymbolText6.Location = New System.Drawing.Point(443, 64)
        Me.CBganttoptionalSymbolText6.Name = "CBganttoptionalSymbolText6"
        Me.CBganttoptionalSymbolText6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBganttoptionalSymbolText6.Size = New System.Drawing.Size(170, 22)
        Me.CBganttoptionalSymbolText6.TabIndex = 10
        Me.CBganttoptionalSymbolText6.Tag = "GanttOptionalSymbols1"
        Me.ToolTip1.SetToolTip(Me.CBganttoptionalSymbolText6, "The Microsoft Project field to print as text beside this optional symbol.")
        '
        'LabelSet3
        '
        Me.LabelSet3.AutoSize = True
        Me.LabelSet3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelSet3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LabelSet3.Location = New System.Drawing.Point(4, 0)
        Me.LabelSet3.Name = "LabelSet3"
        Me.LabelSet3.Size = New System.Drawing.Size(110, 15)
        Me.LabelSet3.TabIndex = 0
        Me.LabelSet3.Text = "This set - comment"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.CBGanttOptionalSymbolsField3)
        Me.GroupBox2.Controls.Add(Me.CBGanttOptionalSymbolsField4)
        Me.GroupBox2.Controls.Add(Me.PICGanttOptionalSymbols3Type)
        Me.GroupBox2.Controls.Add(Me.PICganttoptionalconnector2)
        Me.GroupBox2.Controls.Add(Me.PICGanttOptionalSymbols4Type)
        Me.GroupBox2.Controls.Add(Me.CHKGanttShowOptionalBar2)
        Me.GroupBox2.Controls.Add(Me.CBganttoptionalSymbolText3)
        Me.GroupBox2.Controls.Add(Me.CBganttoptionalSymbolText4)
        Me.GroupBox2.Controls.Add(Me.SymbolTextLabel4)
        Me.GroupBox2.Controls.Add(Me.SymbolTextLabel3)
        Me.GroupBox2.Controls.Add(Me.LabelSet2)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Rule)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 184)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(627, 95)
        Me.GroupBox2.TabIndex = 5
        '
        'CBGanttOptionalSymbolsField3
        '
        Me.CBGanttOptionalSymbolsField3.BackColor = System.Drawing.SystemColors.Window
        Me.CBGanttOptionalSymbolsField3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBGanttOptionalSymbolsField3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBGanttOptionalSymbolsField3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBGanttOptionalSymbolsField3.Location = New System.Drawing.Point(55, 38)
        Me.CBGanttOptionalSymbolsField3.Name = "CBGanttOptionalSymbolsField3"
        Me.CBGanttOptionalSymbolsField3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBGanttOptionalSymbolsField3.Size = New System.Drawing.Size(170, 22)
        Me.CBGanttOptionalSymbolsField3.TabIndex = 2
        Me.CBGanttOptionalSymbolsField3.Tag = "GanttOptionalSymbols3"
        Me.ToolTip1.SetToolTip(Me.CBGanttOptionalSymbolsField3, "The Microsoft Project date field this optional symbol is placed on.")
        '
        'CBGanttOptionalSymbolsField4
        '
        Me.CBGanttOptionalSymbolsField4.BackColor = System.Drawing.SystemColors.Window
        Me.CBGanttOptionalSymbolsField4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBGanttOptionalSymbolsField4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBGanttOptionalSymbolsField4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBGanttOptionalSymbolsField4.Location = New System.Drawing.Point(443, 38)
        Me.CBGanttOptionalSymbolsField4.Name = "CBGanttOptionalSymbolsField4"
        Me.CBGanttOptionalSymbolsField4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBGanttOptionalSymbolsField4.Size = New System.Drawing.Size(170, 22)
        Me.CBGanttOptionalSymbolsField4.TabIndex = 6
        Me.CBGanttOptionalSymbolsField4.Tag = "GanttOptionalSymbols4"
        Me.ToolTip1.SetToolTip(Me.CBGanttOptionalSymbolsField4, "The Microsoft Project date field this optional symbol is placed on.")
        '
        'PICGanttOptionalSymbols3Type
        '
        Me.PICGanttOptionalSymbols3Type.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICGanttOptionalSymbols3Type.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PICGanttOptionalSymbols3Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICGanttOptionalSymbols3Type.ErrorImage = Nothing
        Me.PICGanttOptionalSymbols3Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICGanttOptionalSymbols3Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICGanttOptionalSymbols3Type.Location = New System.Drawing.Point(30, 38)
        Me.PICGanttOptionalSymbols3Type.Name = "PICGanttOptionalSymbols3Type"
        Me.PICGanttOptionalSymbols3Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICGanttOptionalSymbols3Type.Size = New System.Drawing.Size(23, 23)
        Me.PICGanttOptionalSymbols3Type.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICGanttOptionalSymbols3Type.TabIndex = 1
        Me.PICGanttOptionalSymbols3Type.TabStop = False
        Me.PICGanttOptionalSymbols3Type.Tag = "GanttOptionalSymbols3Type"
        '
        'CHKGanttShowOptionalBar2
        '
        Me.CHKGanttShowOptionalBar2.BackColor = System.Drawing.Color.Transparent
        Me.CHKGanttShowOptionalBar2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKGanttShowOptionalBar2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKGanttShowOptionalBar2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKGanttShowOptionalBar2.Location = New System.Drawing.Point(245, 41)
        Me.CHKGanttShowOptionalBar2.Name = "CHKGanttShowOptionalBar2"
        Me.CHKGanttShowOptionalBar2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKGanttShowOptionalBar2.Size = New System.Drawing.Size(16, 17)
        Me.CHKGanttShowOptionalBar2.TabIndex = 3
        Me.CHKGanttShowOptionalBar2.Tag = "GanttShowOptionalBar2"
        Me.ToolTip1.SetToolTip(Me.CHKGanttShowOptionalBar2, "Add a bar between the two symbols.")
        Me.CHKGanttShowOptionalBar2.UseVisualStyleBackColor = False
        '
        'CBganttoptionalSymbolText3
        '
        Me.CBganttoptionalSymbolText3.BackColor = System.Drawing.SystemColors.Window
        Me.CBganttoptionalSymbolText3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBganttoptionalSymbolText3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBganttoptionalSymbolText3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBganttoptionalSymbolText3.Location = New System.Drawing.Point(55, 64)
        Me.CBganttoptionalSymbolText3.Name = "CBganttoptionalSymbolText3"
        Me.CBganttoptionalSymbolText3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBganttoptionalSymbolText3.Size = New System.Drawing.Size(170, 22)
        Me.CBganttoptionalSymbolText3.TabIndex = 8
        Me.CBganttoptionalSymbolText3.Tag = "GanttOptionalSymbols1"
        Me.ToolTip1.SetToolTip(Me.CBganttoptionalSymbolText3, "The Microsoft Project field to print as text beside this optional symbol.")
        '
        'CBganttoptionalSymbolText4
        '
        Me.CBganttoptionalSymbolText4.BackColor = System.Drawing.SystemColors.Window
        Me.CBganttoptionalSymbolText4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBganttoptionalSymbolText4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBganttoptionalSymbolText4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBganttoptionalSymbolText4.Location = New System.Drawing.Point(443, 64)
        Me.CBganttoptionalSymbolText4.Name = "CBganttoptionalSymbolText4"
        Me.CBganttoptionalSymbolText4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBganttoptionalSymbolText4.Size = New System.Drawing.Size(170, 22)
        Me.CBganttoptionalSymbolText4.TabIndex = 10
        Me.CBganttoptionalSymbolText4.Tag = "GanttOptionalSymbols1"
        Me.ToolTip1.SetToolTip(Me.CBganttoptionalSymbolText4, "The Microsoft Project field to print as text beside this optional symbol.")
        '
        'LabelSet2
        '
        Me.LabelSet2.AutoSize = True
        Me.LabelSet2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelSet2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LabelSet2.Location = New System.Drawing.Point(4, 0)
        Me.LabelSet2.Name = "LabelSet2"
        Me.LabelSet2.Size = New System.Drawing.Size(101, 15)
        Me.LabelSet2.TabIndex = 0
        Me.LabelSet2.Text = "This set - baseline"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.PICganttoptionalconnector1)
        Me.GroupBox1.Controls.Add(Me.CBGanttOptionalSymbolsField1)
        Me.GroupBox1.Controls.Add(Me.CBGanttOptionalSymbolsField2)
        Me.GroupBox1.Controls.Add(Me.PICGanttOptionalSymbols1Type)
        Me.GroupBox1.Controls.Add(Me.PICGanttOptionalSymbols2Type)
        Me.GroupBox1.Controls.Add(Me.CHKGanttShowOptionalBar1)
        Me.GroupBox1.Controls.Add(Me.CBganttoptionalSymbolText1)
        Me.GroupBox1.Controls.Add(Me.CBganttoptionalSymbolText2)
        Me.GroupBox1.Controls.Add(Me.SymbolTextLabel1)
        Me.GroupBox1.Controls.Add(Me.SymbolTextlabel2)
        Me.GroupBox1.Controls.Add(Me.LabelSet1)
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Rule)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 85)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(627, 95)
        Me.GroupBox1.TabIndex = 4
        '
        'CBGanttOptionalSymbolsField1
        '
        Me.CBGanttOptionalSymbolsField1.BackColor = System.Drawing.SystemColors.Window
        Me.CBGanttOptionalSymbolsField1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBGanttOptionalSymbolsField1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBGanttOptionalSymbolsField1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBGanttOptionalSymbolsField1.Location = New System.Drawing.Point(55, 38)
        Me.CBGanttOptionalSymbolsField1.Name = "CBGanttOptionalSymbolsField1"
        Me.CBGanttOptionalSymbolsField1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBGanttOptionalSymbolsField1.Size = New System.Drawing.Size(170, 22)
        Me.CBGanttOptionalSymbolsField1.TabIndex = 2
        Me.CBGanttOptionalSymbolsField1.Tag = "GanttOptionalSymbols1"
        Me.ToolTip1.SetToolTip(Me.CBGanttOptionalSymbolsField1, "The Microsoft Project date field this optional symbol is placed on.")
        '
        'CBGanttOptionalSymbolsField2
        '
        Me.CBGanttOptionalSymbolsField2.BackColor = System.Drawing.SystemColors.Window
        Me.CBGanttOptionalSymbolsField2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBGanttOptionalSymbolsField2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBGanttOptionalSymbolsField2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBGanttOptionalSymbolsField2.Location = New System.Drawing.Point(443, 38)
        Me.CBGanttOptionalSymbolsField2.Name = "CBGanttOptionalSymbolsField2"
        Me.CBGanttOptionalSymbolsField2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBGanttOptionalSymbolsField2.Size = New System.Drawing.Size(170, 22)
        Me.CBGanttOptionalSymbolsField2.TabIndex = 6
        Me.CBGanttOptionalSymbolsField2.Tag = "GanttOptionalSymbols2"
        Me.ToolTip1.SetToolTip(Me.CBGanttOptionalSymbolsField2, "The Microsoft Project date field this optional symbol is placed on.")
        '
        'PICGanttOptionalSymbols1Type
        '
        Me.PICGanttOptionalSymbols1Type.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICGanttOptionalSymbols1Type.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PICGanttOptionalSymbols1Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICGanttOptionalSymbols1Type.ErrorImage = Nothing
        Me.PICGanttOptionalSymbols1Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICGanttOptionalSymbols1Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICGanttOptionalSymbols1Type.Location = New System.Drawing.Point(30, 38)
        Me.PICGanttOptionalSymbols1Type.Margin = New System.Windows.Forms.Padding(0)
        Me.PICGanttOptionalSymbols1Type.Name = "PICGanttOptionalSymbols1Type"
        Me.PICGanttOptionalSymbols1Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICGanttOptionalSymbols1Type.Size = New System.Drawing.Size(23, 23)
        Me.PICGanttOptionalSymbols1Type.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICGanttOptionalSymbols1Type.TabIndex = 1
        Me.PICGanttOptionalSymbols1Type.TabStop = False
        Me.PICGanttOptionalSymbols1Type.Tag = "GanttOptionalSymbols1Type"
        '
        'PICGanttOptionalSymbols2Type
        '
        Me.PICGanttOptionalSymbols2Type.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PICGanttOptionalSymbols2Type.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PICGanttOptionalSymbols2Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICGanttOptionalSymbols2Type.ErrorImage = Nothing
        Me.PICGanttOptionalSymbols2Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PICGanttOptionalSymbols2Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PICGanttOptionalSymbols2Type.Location = New System.Drawing.Point(417, 38)
        Me.PICGanttOptionalSymbols2Type.Name = "PICGanttOptionalSymbols2Type"
        Me.PICGanttOptionalSymbols2Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICGanttOptionalSymbols2Type.Size = New System.Drawing.Size(23, 23)
        Me.PICGanttOptionalSymbols2Type.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PICGanttOptionalSymbols2Type.TabIndex = 5
        Me.PICGanttOptionalSymbols2Type.TabStop = False
        Me.PICGanttOptionalSymbols2Type.Tag = "GanttOptionalSymbols2Type"
        '
        'CHKGanttShowOptionalBar1
        '
        Me.CHKGanttShowOptionalBar1.BackColor = System.Drawing.Color.Transparent
        Me.CHKGanttShowOptionalBar1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKGanttShowOptionalBar1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKGanttShowOptionalBar1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKGanttShowOptionalBar1.Location = New System.Drawing.Point(245, 41)
        Me.CHKGanttShowOptionalBar1.Name = "CHKGanttShowOptionalBar1"
        Me.CHKGanttShowOptionalBar1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKGanttShowOptionalBar1.Size = New System.Drawing.Size(16, 17)
        Me.CHKGanttShowOptionalBar1.TabIndex = 3
        Me.CHKGanttShowOptionalBar1.Tag = "GanttShowOptionalBar1"
        Me.ToolTip1.SetToolTip(Me.CHKGanttShowOptionalBar1, "Add a bar between the two symbols.")
        Me.CHKGanttShowOptionalBar1.UseVisualStyleBackColor = False
        '
        'CBganttoptionalSymbolText1
        '
        Me.CBganttoptionalSymbolText1.BackColor = System.Drawing.SystemColors.Window
        Me.CBganttoptionalSymbolText1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBganttoptionalSymbolText1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBganttoptionalSymbolText1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBganttoptionalSymbolText1.Location = New System.Drawing.Point(55, 64)
        Me.CBganttoptionalSymbolText1.Name = "CBganttoptionalSymbolText1"
        Me.CBganttoptionalSymbolText1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBganttoptionalSymbolText1.Size = New System.Drawing.Size(170, 22)
        Me.CBganttoptionalSymbolText1.TabIndex = 8
        Me.CBganttoptionalSymbolText1.Tag = "GanttOptionalSymbols1"
        Me.ToolTip1.SetToolTip(Me.CBganttoptionalSymbolText1, "The Microsoft Project field to print as text beside this optional symbol.")
        '
        'CBganttoptionalSymbolText2
        '
        Me.CBganttoptionalSymbolText2.BackColor = System.Drawing.SystemColors.Window
        Me.CBganttoptionalSymbolText2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBganttoptionalSymbolText2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBganttoptionalSymbolText2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBganttoptionalSymbolText2.Location = New System.Drawing.Point(443, 64)
        Me.CBganttoptionalSymbolText2.Name = "CBganttoptionalSymbolText2"
        Me.CBganttoptionalSymbolText2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBganttoptionalSymbolText2.Size = New System.Drawing.Size(170, 22)
        Me.CBganttoptionalSymbolText2.TabIndex = 10
        Me.CBganttoptionalSymbolText2.Tag = "GanttOptionalSymbols1"
        Me.ToolTip1.SetToolTip(Me.CBganttoptionalSymbolText2, "The Microsoft Project field to print as text beside this optional symbol.")
        '
        'SymbolTextLabel1
        '
        Me.SymbolTextLabel1.AutoSize = True
        Me.SymbolTextLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.SymbolTextLabel1.Location = New System.Drawing.Point(22, 68)
        Me.SymbolTextLabel1.Name = "SymbolTextLabel1"
        Me.SymbolTextLabel1.Size = New System.Drawing.Size(28, 15)
        Me.SymbolTextLabel1.TabIndex = 7
        Me.SymbolTextLabel1.Text = "Text"
        '
        'SymbolTextlabel2
        '
        Me.SymbolTextlabel2.AutoSize = True
        Me.SymbolTextlabel2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.SymbolTextlabel2.Location = New System.Drawing.Point(409, 68)
        Me.SymbolTextlabel2.Name = "SymbolTextlabel2"
        Me.SymbolTextlabel2.Size = New System.Drawing.Size(28, 15)
        Me.SymbolTextlabel2.TabIndex = 9
        Me.SymbolTextlabel2.Text = "Text"
        '
        'LabelSet1
        '
        Me.LabelSet1.AutoSize = True
        Me.LabelSet1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelSet1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LabelSet1.Location = New System.Drawing.Point(4, 0)
        Me.LabelSet1.Name = "LabelSet1"
        Me.LabelSet1.Size = New System.Drawing.Size(122, 15)
        Me.LabelSet1.TabIndex = 0
        Me.LabelSet1.Text = "This set - current plan"
        '
        'RBShowThisSymbologyOnly
        '
        Me.RBShowThisSymbologyOnly.AutoSize = True
        Me.RBShowThisSymbologyOnly.Checked = True
        Me.RBShowThisSymbologyOnly.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBShowThisSymbologyOnly.Location = New System.Drawing.Point(45, 17)
        Me.RBShowThisSymbologyOnly.Name = "RBShowThisSymbologyOnly"
        Me.RBShowThisSymbologyOnly.Size = New System.Drawing.Size(164, 19)
        Me.RBShowThisSymbologyOnly.TabIndex = 0
        Me.RBShowThisSymbologyOnly.TabStop = True
        Me.RBShowThisSymbologyOnly.Text = "Show this symbology only"
        Me.ToolTip1.SetToolTip(Me.RBShowThisSymbologyOnly, "Do not show any other symbology. ")
        Me.RBShowThisSymbologyOnly.UseVisualStyleBackColor = True
        '
        'RBShowOptionAndNormal
        '
        Me.RBShowOptionAndNormal.AutoSize = True
        Me.RBShowOptionAndNormal.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBShowOptionAndNormal.Location = New System.Drawing.Point(45, 40)
        Me.RBShowOptionAndNormal.Name = "RBShowOptionAndNormal"
        Me.RBShowOptionAndNormal.Size = New System.Drawing.Size(409, 19)
        Me.RBShowOptionAndNormal.TabIndex = 2
        Me.RBShowOptionAndNormal.Text = "Show this symbology + normal start and finish + baseline start and finish"
        Me.ToolTip1.SetToolTip(Me.RBShowOptionAndNormal, "Show the symbology defined here in addition to the normal start finish and baseli" &
        "ne start finish.")
        Me.RBShowOptionAndNormal.UseVisualStyleBackColor = True
        '
        'CHKNumberfieldforstatus
        '
        Me.CHKNumberfieldforstatus.AutoSize = True
        Me.CHKNumberfieldforstatus.Checked = True
        Me.CHKNumberfieldforstatus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKNumberfieldforstatus.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKNumberfieldforstatus.Location = New System.Drawing.Point(331, 482)
        Me.CHKNumberfieldforstatus.Name = "CHKNumberfieldforstatus"
        Me.CHKNumberfieldforstatus.Size = New System.Drawing.Size(166, 19)
        Me.CHKNumberfieldforstatus.TabIndex = 9
        Me.CHKNumberfieldforstatus.Text = "Number/% field for status:"
        Me.ToolTip1.SetToolTip(Me.CHKNumberfieldforstatus, "The Microsoft Project number or % complete field to use for status.")
        Me.CHKNumberfieldforstatus.UseVisualStyleBackColor = True
        '
        'CHKDateFieldForStatus
        '
        Me.CHKDateFieldForStatus.AutoSize = True
        Me.CHKDateFieldForStatus.CausesValidation = False
        Me.CHKDateFieldForStatus.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKDateFieldForStatus.Location = New System.Drawing.Point(136, 481)
        Me.CHKDateFieldForStatus.Name = "CHKDateFieldForStatus"
        Me.CHKDateFieldForStatus.Size = New System.Drawing.Size(131, 19)
        Me.CHKDateFieldForStatus.TabIndex = 8
        Me.CHKDateFieldForStatus.Text = "Date field for status:"
        Me.ToolTip1.SetToolTip(Me.CHKDateFieldForStatus, "Instead of % complete, use a date field for status.")
        Me.CHKDateFieldForStatus.UseVisualStyleBackColor = True
        '
        'CBPercentCompleteField
        '
        Me.CBPercentCompleteField.BackColor = System.Drawing.SystemColors.Window
        Me.CBPercentCompleteField.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBPercentCompleteField.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBPercentCompleteField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBPercentCompleteField.IntegralHeight = False
        Me.CBPercentCompleteField.Items.AddRange(New Object() {"% Complete", "% Work Complete", "Physical % Complete", "Number 1", "Number 2", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 20"})
        Me.CBPercentCompleteField.Location = New System.Drawing.Point(332, 505)
        Me.CBPercentCompleteField.Name = "CBPercentCompleteField"
        Me.CBPercentCompleteField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBPercentCompleteField.Size = New System.Drawing.Size(170, 21)
        Me.CBPercentCompleteField.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.CBPercentCompleteField, "The Microsoft Project number or % complete field to use for status.")
        '
        'CBGanttDateStatusField
        '
        Me.CBGanttDateStatusField.BackColor = System.Drawing.SystemColors.Window
        Me.CBGanttDateStatusField.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBGanttDateStatusField.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBGanttDateStatusField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBGanttDateStatusField.IntegralHeight = False
        Me.CBGanttDateStatusField.Location = New System.Drawing.Point(142, 504)
        Me.CBGanttDateStatusField.Name = "CBGanttDateStatusField"
        Me.CBGanttDateStatusField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBGanttDateStatusField.Size = New System.Drawing.Size(170, 22)
        Me.CBGanttDateStatusField.TabIndex = 10
        Me.CBGanttDateStatusField.Tag = "GanttOptionalSymbols3"
        Me.ToolTip1.SetToolTip(Me.CBGanttDateStatusField, "The Microsoft Project date field to use for status.")
        '
        'GroupBox1_Rule
        '
        Me.GroupBox1_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox1_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GroupBox1_Rule.Name = "GroupBox1_Rule"
        Me.GroupBox1_Rule.Size = New System.Drawing.Size(619, 1)
        Me.GroupBox1_Rule.TabIndex = 991
        '
        'GroupBox2_Rule
        '
        Me.GroupBox2_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox2_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GroupBox2_Rule.Name = "GroupBox2_Rule"
        Me.GroupBox2_Rule.Size = New System.Drawing.Size(619, 1)
        Me.GroupBox2_Rule.TabIndex = 992
        '
        'GroupBox3_Rule
        '
        Me.GroupBox3_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox3_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GroupBox3_Rule.Name = "GroupBox3_Rule"
        Me.GroupBox3_Rule.Size = New System.Drawing.Size(619, 1)
        Me.GroupBox3_Rule.TabIndex = 993
        '
        'GroupBox4_Rule
        '
        Me.GroupBox4_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox4_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GroupBox4_Rule.Name = "GroupBox4_Rule"
        Me.GroupBox4_Rule.Size = New System.Drawing.Size(619, 1)
        Me.GroupBox4_Rule.TabIndex = 994
        '
        'LBLHeading
        '
        Me.LBLHeading.AutoSize = True
        Me.LBLHeading.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LBLHeading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.LBLHeading.Location = New System.Drawing.Point(12, 10)
        Me.LBLHeading.Name = "LBLHeading"
        Me.LBLHeading.Size = New System.Drawing.Size(212, 21)
        Me.LBLHeading.TabIndex = 0
        Me.LBLHeading.Text = "Optional Symbols and Bars"
        '
        'FormOptionalSymbology
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(655, 618)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Controls.Add(Me.LBLHeading)
        Me.Controls.Add(Me.Picture1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOptionalSymbology"
        Me.Text = "Optional Symbols and Bars"
        Me.TopMost = True
        CType(Me.PICganttoptionalconnector2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICGanttOptionalSymbols4Type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICganttoptionalconnector1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICGanttOptionalSymbols5Type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICganttoptionalconnector3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICGanttOptionalSymbols6Type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICGanttOptionalSymbols7Type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICganttoptionalconnector4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICGanttOptionalSymbols8Type, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PICGanttOptionalSymbols3Type, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PICGanttOptionalSymbols1Type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICGanttOptionalSymbols2Type, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents PICganttoptionalconnector2 As System.Windows.Forms.PictureBox
    Public WithEvents PICGanttOptionalSymbols4Type As System.Windows.Forms.PictureBox
    Public WithEvents PICganttoptionalconnector1 As System.Windows.Forms.PictureBox
    Friend WithEvents SymbolTextLabel4 As System.Windows.Forms.Label
    Friend WithEvents SymbolTextLabel3 As System.Windows.Forms.Label
    Public WithEvents PICGanttOptionalSymbols5Type As System.Windows.Forms.PictureBox
    Public WithEvents PICganttoptionalconnector3 As System.Windows.Forms.PictureBox
    Public WithEvents PICGanttOptionalSymbols6Type As System.Windows.Forms.PictureBox
    Friend WithEvents SymbolTextLabel6 As System.Windows.Forms.Label
    Friend WithEvents SymbolTextLabel5 As System.Windows.Forms.Label
    Public WithEvents PICGanttOptionalSymbols7Type As System.Windows.Forms.PictureBox
    Public WithEvents PICganttoptionalconnector4 As System.Windows.Forms.PictureBox
    Public WithEvents PICGanttOptionalSymbols8Type As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.Panel
    Public WithEvents CBGanttOptionalSymbolsField7 As System.Windows.Forms.ComboBox
    Public WithEvents CBGanttOptionalSymbolsField8 As System.Windows.Forms.ComboBox
    Public WithEvents CHKGanttShowOptionalBar4 As System.Windows.Forms.CheckBox
    Public WithEvents CBganttoptionalSymbolText7 As System.Windows.Forms.ComboBox
    Public WithEvents CBganttoptionalSymbolText8 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSet4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.Panel
    Public WithEvents CBganttoptionalSymbolText5 As System.Windows.Forms.ComboBox
    Public WithEvents CBGanttOptionalSymbolsField5 As System.Windows.Forms.ComboBox
    Public WithEvents CBGanttOptionalSymbolsField6 As System.Windows.Forms.ComboBox
    Public WithEvents CHKGanttShowOptionalBar3 As System.Windows.Forms.CheckBox
    Public WithEvents CBganttoptionalSymbolText6 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSet3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.Panel
    Public WithEvents CBGanttOptionalSymbolsField3 As System.Windows.Forms.ComboBox
    Public WithEvents CBGanttOptionalSymbolsField4 As System.Windows.Forms.ComboBox
    Public WithEvents PICGanttOptionalSymbols3Type As System.Windows.Forms.PictureBox
    Public WithEvents CHKGanttShowOptionalBar2 As System.Windows.Forms.CheckBox
    Public WithEvents CBganttoptionalSymbolText3 As System.Windows.Forms.ComboBox
    Public WithEvents CBganttoptionalSymbolText4 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSet2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Public WithEvents CBGanttOptionalSymbolsField1 As System.Windows.Forms.ComboBox
    Public WithEvents CBGanttOptionalSymbolsField2 As System.Windows.Forms.ComboBox
    Public WithEvents PICGanttOptionalSymbols1Type As System.Windows.Forms.PictureBox
    Public WithEvents PICGanttOptionalSymbols2Type As System.Windows.Forms.PictureBox
    Public WithEvents CHKGanttShowOptionalBar1 As System.Windows.Forms.CheckBox
    Public WithEvents CBganttoptionalSymbolText1 As System.Windows.Forms.ComboBox
    Public WithEvents CBganttoptionalSymbolText2 As System.Windows.Forms.ComboBox
    Friend WithEvents SymbolTextLabel1 As System.Windows.Forms.Label
    Friend WithEvents SymbolTextlabel2 As System.Windows.Forms.Label
    Friend WithEvents LabelSet1 As System.Windows.Forms.Label
    Friend WithEvents RBShowThisSymbologyOnly As System.Windows.Forms.RadioButton
    Friend WithEvents RBShowOptionAndNormal As System.Windows.Forms.RadioButton
    Friend WithEvents CHKNumberfieldforstatus As System.Windows.Forms.CheckBox
    Friend WithEvents CHKDateFieldForStatus As System.Windows.Forms.CheckBox
    Public WithEvents CBPercentCompleteField As System.Windows.Forms.ComboBox
    Public WithEvents CBGanttDateStatusField As System.Windows.Forms.ComboBox
    Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
    Friend WithEvents LBLHeading As System.Windows.Forms.Label
	Friend WithEvents GroupBox1_Rule As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2_Rule As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3_Rule As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4_Rule As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region
End Class
