<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardChartTypes
	Inherits System.Windows.Forms.Form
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
	Public WithEvents CBMajorType As System.Windows.Forms.ComboBox
	Public WithEvents CBMinorType As System.Windows.Forms.ComboBox
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents BTNOptions As System.Windows.Forms.Button
    Public WithEvents LabelText As System.Windows.Forms.Label
	Public WithEvents CBExtraList As System.Windows.Forms.ComboBox
    Friend WithEvents TXTChartDescription As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents LabelEVText As System.Windows.Forms.Label
    Public WithEvents CBEV As System.Windows.Forms.ComboBox
    Friend WithEvents WIZFINISHBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents WIZBACKBUTTON As Button
    Friend WithEvents WIZNEXTBUTTON As Button
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents GroupBox2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents CHK_RollUp As CheckBox
    Friend WithEvents LBL_Icon As Label
    Friend WithEvents CB_Icon As ComboBox
    Friend WithEvents LabelGoodFit As Label
    Friend WithEvents LabelAnswerToFit As Label
    Friend WithEvents GroupBox3 As GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardChartTypes))
		Me.CBMajorType = New System.Windows.Forms.ComboBox()
		Me.CBMinorType = New System.Windows.Forms.ComboBox()
		Me.Picture1 = New System.Windows.Forms.PictureBox()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
		Me.CHK_RollUp = New System.Windows.Forms.CheckBox()
		Me.LBL_Icon = New System.Windows.Forms.Label()
		Me.CB_Icon = New System.Windows.Forms.ComboBox()
		Me.TXTChartDescription = New System.Windows.Forms.TextBox()
		Me.BTNOptions = New System.Windows.Forms.Button()
		Me.CBEV = New System.Windows.Forms.ComboBox()
		Me.CBExtraList = New System.Windows.Forms.ComboBox()
		Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
		Me.WIZBACKBUTTON = New System.Windows.Forms.Button()
		Me.WIZNEXTBUTTON = New System.Windows.Forms.Button()
		Me.LabelText = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.LabelEVText = New System.Windows.Forms.Label()
		Me.GroupBox1 = New System.Windows.Forms.Panel()
		Me.GroupBox2 = New System.Windows.Forms.Panel()
		Me.LabelAnswerToFit = New System.Windows.Forms.Label()
		Me.LabelGoodFit = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'CBMajorType
		'
		Me.CBMajorType.BackColor = System.Drawing.SystemColors.Window
		Me.CBMajorType.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBMajorType.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CBMajorType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBMajorType.Location = New System.Drawing.Point(37, 13)
		Me.CBMajorType.Name = "CBMajorType"
		Me.CBMajorType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBMajorType.Size = New System.Drawing.Size(206, 23)
		Me.CBMajorType.TabIndex = 0
		Me.CBMajorType.Text = "Milestone"
		Me.ToolTip1.SetToolTip(Me.CBMajorType, "The main presentation chart type category.")
		'
		'CBMinorType
		'
		Me.CBMinorType.BackColor = System.Drawing.SystemColors.Window
		Me.CBMinorType.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBMinorType.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CBMinorType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBMinorType.Location = New System.Drawing.Point(37, 42)
		Me.CBMinorType.Name = "CBMinorType"
		Me.CBMinorType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBMinorType.Size = New System.Drawing.Size(206, 23)
		Me.CBMinorType.TabIndex = 1
		Me.CBMinorType.Text = "Finish Dates"
		Me.ToolTip1.SetToolTip(Me.CBMinorType, "Once the main category is selected, " & vbCrLf & "pick from a list of choices for that " & vbCrLf & "main category.")
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.Color.Transparent
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(90, 52)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(435, 280)
		Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.Picture1.TabIndex = 2
		Me.Picture1.TabStop = False
		'
		'ToolTip1
		'
		Me.ToolTip1.AutoPopDelay = 5000
		Me.ToolTip1.InitialDelay = 500
		Me.ToolTip1.IsBalloon = True
		Me.ToolTip1.ReshowDelay = 1000
		'
		'WIZFINISHBUTTON
		'
		Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(232, 232, 232)
		Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(200, 200, 200)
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
		'CHK_RollUp
		'
		Me.CHK_RollUp.AutoSize = True
		Me.CHK_RollUp.Location = New System.Drawing.Point(131, 152)
		Me.CHK_RollUp.Name = "CHK_RollUp"
		Me.CHK_RollUp.Size = New System.Drawing.Size(110, 19)
		Me.CHK_RollUp.TabIndex = 2
		Me.CHK_RollUp.Text = "Roll up symbols"
		Me.ToolTip1.SetToolTip(Me.CHK_RollUp, "Roll each task's symbols up onto its summary bar, and show the summary bars. Milestone chart types only.")
		Me.CHK_RollUp.UseVisualStyleBackColor = True
		Me.CHK_RollUp.Visible = False
		'
		'LBL_Icon
		'
		Me.LBL_Icon.AutoSize = True
		Me.LBL_Icon.Location = New System.Drawing.Point(30, 130)
		Me.LBL_Icon.Name = "LBL_Icon"
		Me.LBL_Icon.Size = New System.Drawing.Size(60, 15)
		Me.LBL_Icon.TabIndex = 20
		Me.LBL_Icon.Text = "Icon field"
		Me.LBL_Icon.Visible = False
		'
		'CB_Icon
		'
		Me.CB_Icon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CB_Icon.FormattingEnabled = True
		Me.CB_Icon.Location = New System.Drawing.Point(113, 127)
		Me.CB_Icon.Name = "CB_Icon"
		Me.CB_Icon.Size = New System.Drawing.Size(125, 23)
		Me.CB_Icon.TabIndex = 21
		Me.CB_Icon.Visible = False
		'
		'TXTChartDescription
		'
		Me.TXTChartDescription.BackColor = System.Drawing.Color.FromArgb(255, 255, 225)
		Me.TXTChartDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.TXTChartDescription.Font = New System.Drawing.Font("Calibri", 11.0!)
		Me.TXTChartDescription.Location = New System.Drawing.Point(4, 14)
		Me.TXTChartDescription.Multiline = True
		Me.TXTChartDescription.Name = "TXTChartDescription"
		Me.TXTChartDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TXTChartDescription.Size = New System.Drawing.Size(313, 136)
		Me.TXTChartDescription.TabIndex = 0
		Me.TXTChartDescription.Text = "This is a basic schedule."
		Me.ToolTip1.SetToolTip(Me.TXTChartDescription, "What the chart type selected above produces.")
		'
		'BTNOptions
		'
		Me.BTNOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.BTNOptions.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.BTNOptions.Location = New System.Drawing.Point(171, 175)
		Me.BTNOptions.Name = "BTNOptions"
		Me.BTNOptions.Size = New System.Drawing.Size(70, 31)
		Me.BTNOptions.TabIndex = 6
		Me.BTNOptions.Text = "Options"
		Me.ToolTip1.SetToolTip(Me.BTNOptions, "Extra settings for this chart type.")
		Me.BTNOptions.UseVisualStyleBackColor = True
		'
		'CBEV
		'
		Me.CBEV.BackColor = System.Drawing.SystemColors.Window
		Me.CBEV.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBEV.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CBEV.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBEV.Items.AddRange(New Object() {"Daily", "Weekly", "Monthly", "Quarterly"})
		Me.CBEV.Location = New System.Drawing.Point(113, 102)
		Me.CBEV.Name = "CBEV"
		Me.CBEV.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBEV.Size = New System.Drawing.Size(130, 23)
		Me.CBEV.TabIndex = 5
		Me.CBEV.Text = "Weekly"
		Me.ToolTip1.SetToolTip(Me.CBEV, "The time period each earned value figure is calculated over.")
		Me.CBEV.Visible = False
		'
		'CBExtraList
		'
		Me.CBExtraList.BackColor = System.Drawing.SystemColors.Window
		Me.CBExtraList.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBExtraList.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.CBExtraList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBExtraList.Location = New System.Drawing.Point(93, 75)
		Me.CBExtraList.Name = "CBExtraList"
		Me.CBExtraList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBExtraList.Size = New System.Drawing.Size(149, 23)
		Me.CBExtraList.TabIndex = 3
		Me.ToolTip1.SetToolTip(Me.CBExtraList, "The resource to build the chart for.")
		Me.CBExtraList.Visible = False
		'
		'WIZCANCELBUTTON
		'
		Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(232, 232, 232)
		Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(200, 200, 200)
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
		Me.WIZBACKBUTTON.BackColor = System.Drawing.Color.FromArgb(232, 232, 232)
		Me.WIZBACKBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(200, 200, 200)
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
		Me.WIZNEXTBUTTON.BackColor = System.Drawing.Color.FromArgb(232, 232, 232)
		Me.WIZNEXTBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(200, 200, 200)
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
		'LabelText
		'
		Me.LabelText.BackColor = System.Drawing.Color.Transparent
		Me.LabelText.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelText.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.LabelText.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelText.Location = New System.Drawing.Point(31, 75)
		Me.LabelText.Name = "LabelText"
		Me.LabelText.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelText.Size = New System.Drawing.Size(56, 21)
		Me.LabelText.TabIndex = 2
		Me.LabelText.Text = "Text:"
		Me.LabelText.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.LabelText.Visible = False
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label1.Location = New System.Drawing.Point(276, 11)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(0, 23)
		Me.Label1.TabIndex = 1
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'LabelEVText
		'
		Me.LabelEVText.BackColor = System.Drawing.Color.Transparent
		Me.LabelEVText.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelEVText.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.LabelEVText.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelEVText.Location = New System.Drawing.Point(30, 104)
		Me.LabelEVText.Name = "LabelEVText"
		Me.LabelEVText.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelEVText.Size = New System.Drawing.Size(77, 21)
		Me.LabelEVText.TabIndex = 4
		Me.LabelEVText.Text = "Alignment:"
		Me.LabelEVText.Visible = False
		'
		'GroupBox1
		'
		Me.GroupBox1.BackColor = System.Drawing.Color.White
		Me.GroupBox1.Controls.Add(Me.CHK_RollUp)
		Me.GroupBox1.Controls.Add(Me.LBL_Icon)
		Me.GroupBox1.Controls.Add(Me.CB_Icon)
		Me.GroupBox1.Controls.Add(Me.CBMinorType)
		Me.GroupBox1.Controls.Add(Me.CBMajorType)
		Me.GroupBox1.Controls.Add(Me.CBEV)
		Me.GroupBox1.Controls.Add(Me.BTNOptions)
		Me.GroupBox1.Controls.Add(Me.CBExtraList)
		Me.GroupBox1.Controls.Add(Me.LabelText)
		Me.GroupBox1.Controls.Add(Me.LabelEVText)
		Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox1.Location = New System.Drawing.Point(20, 353)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(250, 209)
		Me.GroupBox1.TabIndex = 3
		'
		'GroupBox2
		'
		Me.GroupBox2.BackColor = System.Drawing.Color.White
		Me.GroupBox2.Controls.Add(Me.LabelAnswerToFit)
		Me.GroupBox2.Controls.Add(Me.LabelGoodFit)
		Me.GroupBox2.Controls.Add(Me.TXTChartDescription)
		Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox2.Location = New System.Drawing.Point(276, 354)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(330, 207)
		Me.GroupBox2.TabIndex = 4
		'
		'LabelAnswerToFit
		'
		Me.LabelAnswerToFit.AutoSize = True
		Me.LabelAnswerToFit.Location = New System.Drawing.Point(3, 180)
		Me.LabelAnswerToFit.Name = "LabelAnswerToFit"
		Me.LabelAnswerToFit.Size = New System.Drawing.Size(27, 15)
		Me.LabelAnswerToFit.TabIndex = 2
		Me.LabelAnswerToFit.Text = "Yes."
		'
		'LabelGoodFit
		'
		Me.LabelGoodFit.AutoSize = True
		Me.LabelGoodFit.Location = New System.Drawing.Point(3, 162)
		Me.LabelGoodFit.Name = "LabelGoodFit"
		Me.LabelGoodFit.Size = New System.Drawing.Size(225, 15)
		Me.LabelGoodFit.TabIndex = 1
		Me.LabelGoodFit.Text = "Is this template a good fit for this import?"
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
		Me.Label6.ForeColor = System.Drawing.Color.FromArgb(0, 120, 215)
		Me.Label6.Location = New System.Drawing.Point(9, 5)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(245, 30)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = "Try a built-in template"
		'
		'Panel2
		'
		Me.Panel2.BackColor = System.Drawing.Color.White
		Me.Panel2.Controls.Add(Me.Label2)
		Me.Panel2.Controls.Add(Me.WIZNEXTBUTTON)
		Me.Panel2.Controls.Add(Me.WIZBACKBUTTON)
		Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
		Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
		Me.Panel2.Location = New System.Drawing.Point(0, 576)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(627, 37)
		Me.Panel2.TabIndex = 5
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
		Me.Label2.ForeColor = System.Drawing.Color.FromArgb(0, 82, 156)
		Me.Label2.Location = New System.Drawing.Point(9, 5)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(0, 21)
		Me.Label2.TabIndex = 0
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
		'FormWizardChartTypes
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(625, 615)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Picture1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormWizardChartTypes"
		Me.TopMost = True
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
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
