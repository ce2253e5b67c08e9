<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardLayout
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardLayout))
		Me.Label6 = New System.Windows.Forms.Label
		Me.CBPaperSizes = New System.Windows.Forms.ComboBox
		Me.TBpagesizex = New System.Windows.Forms.TextBox
		Me.TBpagesizey = New System.Windows.Forms.TextBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.Picture2 = New System.Windows.Forms.PictureBox
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.CHKreducerows = New System.Windows.Forms.CheckBox
		Me.UpdownLinesPerPage = New System.Windows.Forms.NumericUpDown
		Me.CHKSetBestFit = New System.Windows.Forms.CheckBox
		Me.CHKLegend = New System.Windows.Forms.CheckBox
		Me.WIZFINISHBUTTON = New System.Windows.Forms.Button
		Me.WIZCANCELBUTTON = New System.Windows.Forms.Button
		Me.WIZBACKBUTTON = New System.Windows.Forms.Button
		Me.WIZNEXTBUTTON = New System.Windows.Forms.Button
		Me.CHKMagnify = New System.Windows.Forms.CheckBox
		Me.DTPMagnifyFrom = New System.Windows.Forms.DateTimePicker
		Me.LBLMagnifyTo = New System.Windows.Forms.Label
		Me.DTPMagnifyTo = New System.Windows.Forms.DateTimePicker
		Me.LBLMagnifyBy = New System.Windows.Forms.Label
		Me.CBMagnifyFactor = New System.Windows.Forms.ComboBox
		Me.LBLMagnifyTimes = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Li = New System.Windows.Forms.Label
		Me.GroupBox1 = New System.Windows.Forms.Panel
		Me.GroupBox1_Heading = New System.Windows.Forms.Label
		Me.GroupBox2 = New System.Windows.Forms.Panel
		Me.GroupBox2_Heading = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Label1 = New System.Windows.Forms.Label
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.Label3 = New System.Windows.Forms.Label
		Me.GroupBox3 = New System.Windows.Forms.GroupBox
		Me.ScheduleDateRange = New System.Windows.Forms.Label
		CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UpdownLinesPerPage, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(-3, 92)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(56, 26)
		Me.Label6.TabIndex = 3
		Me.Label6.Text = "Height"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'CBPaperSizes
		'
		Me.CBPaperSizes.BackColor = System.Drawing.SystemColors.Window
		Me.CBPaperSizes.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBPaperSizes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CBPaperSizes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBPaperSizes.Items.AddRange(New Object() {"Letter Size(11 by 8.5 in)", "Legal Size(14 by 8.5 in)", "Ansi B(17 by 11 in)", "Ansi C(22 by 27 in)", "Ansi D(34 by 22 in)", "Ansi E(44 by 34 in)", "A4(29.7 by 21 cm)", "A3(42 by 29.7 cm)", "A2(59.4 by 43 cm)", "A1(84.1 by 59.4 cm)", "A0(118 by 84.1 cm)", "Executive Size(10.75 by 7.25 in)", "Custom"})
		Me.CBPaperSizes.Location = New System.Drawing.Point(50, 25)
		Me.CBPaperSizes.Name = "CBPaperSizes"
		Me.CBPaperSizes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBPaperSizes.Size = New System.Drawing.Size(185, 21)
		Me.CBPaperSizes.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.CBPaperSizes, "List of paper sizes.  Note that if " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the width chosen is not large enough" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for the columns selected, then" & _
				" the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "width will be increased.")
		'
		'TBpagesizex
		'
		Me.TBpagesizex.AcceptsReturn = True
		Me.TBpagesizex.BackColor = System.Drawing.Color.White
		Me.TBpagesizex.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TBpagesizex.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.TBpagesizex.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TBpagesizex.Location = New System.Drawing.Point(59, 61)
		Me.TBpagesizex.MaxLength = 0
		Me.TBpagesizex.Name = "TBpagesizex"
		Me.TBpagesizex.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TBpagesizex.Size = New System.Drawing.Size(93, 23)
		Me.TBpagesizex.TabIndex = 2
		Me.TBpagesizex.Tag = "pagesizex"
		Me.TBpagesizex.Text = "11.0"
		Me.ToolTip1.SetToolTip(Me.TBpagesizex, "The width of the resulting " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Milestones Professional chart.")
		'
		'TBpagesizey
		'
		Me.TBpagesizey.AcceptsReturn = True
		Me.TBpagesizey.BackColor = System.Drawing.Color.White
		Me.TBpagesizey.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TBpagesizey.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.TBpagesizey.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TBpagesizey.Location = New System.Drawing.Point(59, 90)
		Me.TBpagesizey.MaxLength = 0
		Me.TBpagesizey.Name = "TBpagesizey"
		Me.TBpagesizey.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TBpagesizey.Size = New System.Drawing.Size(93, 23)
		Me.TBpagesizey.TabIndex = 4
		Me.TBpagesizey.Tag = "pagesizey"
		Me.TBpagesizey.Text = "8.5"
		Me.ToolTip1.SetToolTip(Me.TBpagesizey, "The height of the resulting " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Milestones Professional chart.")
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(-3, 62)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(52, 18)
		Me.Label7.TabIndex = 1
		Me.Label7.Text = "Width"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Picture2
		'
		Me.Picture2.BackColor = System.Drawing.Color.White
		Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Picture2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture2.Location = New System.Drawing.Point(90, 52)
		Me.Picture2.Name = "Picture2"
		Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture2.Size = New System.Drawing.Size(435, 280)
		Me.Picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.Picture2.TabIndex = 2
		Me.Picture2.TabStop = False
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		'
		'CHKreducerows
		'
		Me.CHKreducerows.BackColor = System.Drawing.Color.Transparent
		Me.CHKreducerows.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKreducerows.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.CHKreducerows.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHKreducerows.Location = New System.Drawing.Point(11, 51)
		Me.CHKreducerows.Name = "CHKreducerows"
		Me.CHKreducerows.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKreducerows.Size = New System.Drawing.Size(213, 26)
		Me.CHKreducerows.TabIndex = 2
		Me.CHKreducerows.Tag = "showlegend"
		Me.CHKreducerows.Text = "Reduce row height if possible"
		Me.ToolTip1.SetToolTip(Me.CHKreducerows, "This works with Set Best Fit.  If a row " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "does not require the height it curre" & _
				"ntly " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "has, then it will be made shorter to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "conserve space on the Milestones" & _
				" " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Professional schedule.")
		Me.CHKreducerows.UseVisualStyleBackColor = False
		'
		'UpdownLinesPerPage
		'
		Me.UpdownLinesPerPage.BackColor = System.Drawing.Color.White
		Me.UpdownLinesPerPage.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.UpdownLinesPerPage.Location = New System.Drawing.Point(125, 25)
		Me.UpdownLinesPerPage.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
		Me.UpdownLinesPerPage.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
		Me.UpdownLinesPerPage.Name = "UpdownLinesPerPage"
		Me.UpdownLinesPerPage.Size = New System.Drawing.Size(69, 23)
		Me.UpdownLinesPerPage.TabIndex = 1
		Me.UpdownLinesPerPage.ThousandsSeparator = True
		Me.ToolTip1.SetToolTip(Me.UpdownLinesPerPage, "The number of rows per page on " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the Milestones Professional schedule.")
		Me.UpdownLinesPerPage.Value = New Decimal(New Integer() {6, 0, 0, 0})
		'
		'CHKSetBestFit
		'
		Me.CHKSetBestFit.BackColor = System.Drawing.Color.Transparent
		Me.CHKSetBestFit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.CHKSetBestFit.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKSetBestFit.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.CHKSetBestFit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHKSetBestFit.Location = New System.Drawing.Point(11, 73)
		Me.CHKSetBestFit.Name = "CHKSetBestFit"
		Me.CHKSetBestFit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKSetBestFit.Size = New System.Drawing.Size(140, 26)
		Me.CHKSetBestFit.TabIndex = 3
		Me.CHKSetBestFit.Tag = "showlegend"
		Me.CHKSetBestFit.Text = "Best fit for rows"
		Me.ToolTip1.SetToolTip(Me.CHKSetBestFit, "After the information is imported " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from Microsoft Project, Milestones " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Professional will make sure al" & _
				"l " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "column text is visible by adjusting " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "heights of individual rows as requ" & _
				"ired.")
		Me.CHKSetBestFit.UseVisualStyleBackColor = False
		'
		'CHKLegend
		'
		Me.CHKLegend.BackColor = System.Drawing.Color.Transparent
		Me.CHKLegend.Checked = True
		Me.CHKLegend.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CHKLegend.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHKLegend.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.CHKLegend.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHKLegend.Location = New System.Drawing.Point(11, 105)
		Me.CHKLegend.Name = "CHKLegend"
		Me.CHKLegend.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHKLegend.Size = New System.Drawing.Size(157, 26)
		Me.CHKLegend.TabIndex = 4
		Me.CHKLegend.Tag = "showlegend"
		Me.CHKLegend.Text = "Show the Legend"
		Me.ToolTip1.SetToolTip(Me.CHKLegend, "Choose whether or not " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to display a legend.")
		Me.CHKLegend.UseVisualStyleBackColor = False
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
		Me.WIZNEXTBUTTON.Text = "next "
		Me.ToolTip1.SetToolTip(Me.WIZNEXTBUTTON, "Go on to the next page.")
		Me.WIZNEXTBUTTON.UseVisualStyleBackColor = False
		'
		'CHKMagnify
		'
		Me.CHKMagnify.AutoSize = True
		Me.CHKMagnify.BackColor = System.Drawing.Color.Transparent
		Me.CHKMagnify.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.CHKMagnify.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.CHKMagnify.Location = New System.Drawing.Point(52, 543)
		Me.CHKMagnify.Name = "CHKMagnify"
		Me.CHKMagnify.Size = New System.Drawing.Size(111, 22)
		Me.CHKMagnify.TabIndex = 40
		Me.CHKMagnify.Text = "Magnify from"
		Me.CHKMagnify.UseVisualStyleBackColor = False
		'
		'DTPMagnifyFrom
		'
		Me.DTPMagnifyFrom.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.DTPMagnifyFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.DTPMagnifyFrom.Location = New System.Drawing.Point(172, 540)
		Me.DTPMagnifyFrom.Name = "DTPMagnifyFrom"
		Me.DTPMagnifyFrom.Size = New System.Drawing.Size(105, 26)
		Me.DTPMagnifyFrom.TabIndex = 41
		'
		'LBLMagnifyTo
		'
		Me.LBLMagnifyTo.AutoSize = True
		Me.LBLMagnifyTo.BackColor = System.Drawing.Color.Transparent
		Me.LBLMagnifyTo.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.LBLMagnifyTo.Location = New System.Drawing.Point(284, 543)
		Me.LBLMagnifyTo.Name = "LBLMagnifyTo"
		Me.LBLMagnifyTo.Size = New System.Drawing.Size(21, 18)
		Me.LBLMagnifyTo.TabIndex = 42
		Me.LBLMagnifyTo.Text = "to"
		'
		'DTPMagnifyTo
		'
		Me.DTPMagnifyTo.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.DTPMagnifyTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.DTPMagnifyTo.Location = New System.Drawing.Point(308, 540)
		Me.DTPMagnifyTo.Name = "DTPMagnifyTo"
		Me.DTPMagnifyTo.Size = New System.Drawing.Size(105, 26)
		Me.DTPMagnifyTo.TabIndex = 43
		'
		'LBLMagnifyBy
		'
		Me.LBLMagnifyBy.AutoSize = True
		Me.LBLMagnifyBy.BackColor = System.Drawing.Color.Transparent
		Me.LBLMagnifyBy.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.LBLMagnifyBy.Location = New System.Drawing.Point(419, 543)
		Me.LBLMagnifyBy.Name = "LBLMagnifyBy"
		Me.LBLMagnifyBy.Size = New System.Drawing.Size(23, 18)
		Me.LBLMagnifyBy.TabIndex = 44
		Me.LBLMagnifyBy.Text = "by"
		'
		'CBMagnifyFactor
		'
		Me.CBMagnifyFactor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBMagnifyFactor.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.CBMagnifyFactor.Items.AddRange(New Object() {"2", "3", "4"})
		Me.CBMagnifyFactor.Location = New System.Drawing.Point(443, 540)
		Me.CBMagnifyFactor.Name = "CBMagnifyFactor"
		Me.CBMagnifyFactor.Size = New System.Drawing.Size(48, 26)
		Me.CBMagnifyFactor.TabIndex = 45
		'
		'LBLMagnifyTimes
		'
		Me.LBLMagnifyTimes.AutoSize = True
		Me.LBLMagnifyTimes.BackColor = System.Drawing.Color.Transparent
		Me.LBLMagnifyTimes.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.LBLMagnifyTimes.Location = New System.Drawing.Point(496, 543)
		Me.LBLMagnifyTimes.Name = "LBLMagnifyTimes"
		Me.LBLMagnifyTimes.Size = New System.Drawing.Size(42, 18)
		Me.LBLMagnifyTimes.TabIndex = 46
		Me.LBLMagnifyTimes.Text = "times"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Calibri", 14.25!)
		Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label2.Location = New System.Drawing.Point(139, 11)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(0, 23)
		Me.Label2.TabIndex = 1
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Li
		'
		Me.Li.BackColor = System.Drawing.Color.Transparent
		Me.Li.Cursor = System.Windows.Forms.Cursors.Default
		Me.Li.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.Li.ForeColor = System.Drawing.Color.Black
		Me.Li.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Li.Location = New System.Drawing.Point(8, 28)
		Me.Li.Name = "Li"
		Me.Li.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Li.Size = New System.Drawing.Size(111, 20)
		Me.Li.TabIndex = 0
		Me.Li.Text = "Rows per page:"
		'
		'GroupBox1
		'
		Me.GroupBox1.BackColor = System.Drawing.Color.White
		Me.GroupBox1.Controls.Add(Me.Label7)
		Me.GroupBox1.Controls.Add(Me.Label6)
		Me.GroupBox1.Controls.Add(Me.TBpagesizey)
		Me.GroupBox1.Controls.Add(Me.CBPaperSizes)
		Me.GroupBox1.Controls.Add(Me.TBpagesizex)
		Me.GroupBox1.Controls.Add(Me.GroupBox1_Heading)
		Me.GroupBox1.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.GroupBox1.Location = New System.Drawing.Point(13, 350)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(264, 123)
		Me.GroupBox1.TabIndex = 3
		'
		'GroupBox1_Heading
		'
		Me.GroupBox1_Heading.AutoSize = True
		Me.GroupBox1_Heading.BackColor = System.Drawing.Color.Transparent
		Me.GroupBox1_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.GroupBox1_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.GroupBox1_Heading.Location = New System.Drawing.Point(4, 0)
		Me.GroupBox1_Heading.Name = "GroupBox1_Heading"
		Me.GroupBox1_Heading.Size = New System.Drawing.Size(33, 18)
		Me.GroupBox1_Heading.TabIndex = 990
		Me.GroupBox1_Heading.Text = "Size"
		'
		'GroupBox2
		'
		Me.GroupBox2.BackColor = System.Drawing.Color.White
		Me.GroupBox2.Controls.Add(Me.Li)
		Me.GroupBox2.Controls.Add(Me.CHKreducerows)
		Me.GroupBox2.Controls.Add(Me.UpdownLinesPerPage)
		Me.GroupBox2.Controls.Add(Me.CHKSetBestFit)
		Me.GroupBox2.Controls.Add(Me.GroupBox2_Heading)
		Me.GroupBox2.Controls.Add(Me.CHKLegend)
		Me.GroupBox2.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.GroupBox2.Location = New System.Drawing.Point(292, 350)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(327, 148)
		Me.GroupBox2.TabIndex = 4
		'
		'GroupBox2_Heading
		'
		Me.GroupBox2_Heading.AutoSize = True
		Me.GroupBox2_Heading.BackColor = System.Drawing.Color.Transparent
		Me.GroupBox2_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.GroupBox2_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.GroupBox2_Heading.Location = New System.Drawing.Point(4, 0)
		Me.GroupBox2_Heading.Name = "GroupBox2_Heading"
		Me.GroupBox2_Heading.Size = New System.Drawing.Size(55, 18)
		Me.GroupBox2_Heading.TabIndex = 990
		Me.GroupBox2_Heading.Text = "Density"
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.White
		Me.Panel1.Controls.Add(Me.Label1)
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(627, 37)
		Me.Panel1.TabIndex = 0
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
		Me.Label1.Location = New System.Drawing.Point(9, 5)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(289, 30)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Set schedule size and rows"
		'
		'Panel2
		'
		Me.Panel2.BackColor = System.Drawing.Color.White
		Me.Panel2.Controls.Add(Me.Label3)
		Me.Panel2.Controls.Add(Me.WIZNEXTBUTTON)
		Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
		Me.Panel2.Controls.Add(Me.WIZBACKBUTTON)
		Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
		Me.Panel2.ForeColor = System.Drawing.Color.White
		Me.Panel2.Location = New System.Drawing.Point(0, 574)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(627, 37)
		Me.Panel2.TabIndex = 5
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
		Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label3.Location = New System.Drawing.Point(9, 5)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(0, 21)
		Me.Label3.TabIndex = 0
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
		'ScheduleDateRange
		'
		Me.ScheduleDateRange.AutoSize = True
		Me.ScheduleDateRange.Font = New System.Drawing.Font("Calibri", 11.25!)
		Me.ScheduleDateRange.Location = New System.Drawing.Point(16, 516)
		Me.ScheduleDateRange.Name = "ScheduleDateRange"
		Me.ScheduleDateRange.Size = New System.Drawing.Size(134, 18)
		Me.ScheduleDateRange.TabIndex = 995
		Me.ScheduleDateRange.Text = "Schedule date range"
		'
		'FormWizardLayout
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoSize = True
		Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(621, 611)
		Me.Controls.Add(Me.ScheduleDateRange)
		Me.Controls.Add(Me.CHKMagnify)
		Me.Controls.Add(Me.DTPMagnifyFrom)
		Me.Controls.Add(Me.LBLMagnifyTo)
		Me.Controls.Add(Me.DTPMagnifyTo)
		Me.Controls.Add(Me.LBLMagnifyBy)
		Me.Controls.Add(Me.CBMagnifyFactor)
		Me.Controls.Add(Me.LBLMagnifyTimes)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Picture2)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormWizardLayout"
		Me.TopMost = True
		CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UpdownLinesPerPage, System.ComponentModel.ISupportInitialize).EndInit()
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
	Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents CBPaperSizes As System.Windows.Forms.ComboBox
    Public WithEvents TBpagesizex As System.Windows.Forms.TextBox
    Public WithEvents TBpagesizey As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Picture2 As System.Windows.Forms.PictureBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
	Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
	Friend WithEvents WIZBACKBUTTON As System.Windows.Forms.Button
	Friend WithEvents WIZNEXTBUTTON As System.Windows.Forms.Button
    Public WithEvents CHKreducerows As System.Windows.Forms.CheckBox
    Friend WithEvents UpdownLinesPerPage As System.Windows.Forms.NumericUpDown
    Public WithEvents CHKSetBestFit As System.Windows.Forms.CheckBox
	Public WithEvents Li As System.Windows.Forms.Label
    Public WithEvents CHKLegend As System.Windows.Forms.CheckBox
    Friend WithEvents CHKMagnify As System.Windows.Forms.CheckBox
    Friend WithEvents DTPMagnifyFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents LBLMagnifyTo As System.Windows.Forms.Label
    Friend WithEvents DTPMagnifyTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents LBLMagnifyBy As System.Windows.Forms.Label
    Friend WithEvents CBMagnifyFactor As System.Windows.Forms.ComboBox
    Friend WithEvents LBLMagnifyTimes As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1_Heading As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2_Heading As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents ScheduleDateRange As System.Windows.Forms.Label
#End Region
End Class
