<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSWizardLayout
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSWizardLayout))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Li = New System.Windows.Forms.Label()
        Me.WIZNEXTBUTTON = New System.Windows.Forms.Button()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZBACKBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UpdownLinesPerPage = New System.Windows.Forms.NumericUpDown()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CHKLegend = New System.Windows.Forms.CheckBox()
        Me.TBpagesizey = New System.Windows.Forms.TextBox()
        Me.CBPaperSizes = New System.Windows.Forms.ComboBox()
        Me.TBpagesizex = New System.Windows.Forms.TextBox()
        Me.TBtitle1override = New System.Windows.Forms.TextBox()
        Me.TBtitle2override = New System.Windows.Forms.TextBox()
        Me.TBtitle3override = New System.Windows.Forms.TextBox()
        Me.CHKMagnify = New System.Windows.Forms.CheckBox()
        Me.DTPMagnifyFrom = New System.Windows.Forms.DateTimePicker()
        Me.LBLMagnifyTo = New System.Windows.Forms.Label()
        Me.DTPMagnifyTo = New System.Windows.Forms.DateTimePicker()
        Me.LBLMagnifyBy = New System.Windows.Forms.Label()
        Me.CBMagnifyFactor = New System.Windows.Forms.ComboBox()
        Me.LBLMagnifyTimes = New System.Windows.Forms.Label()
        Me.Picture2 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.GroupBox2_Heading = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1_Heading = New System.Windows.Forms.Label()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ScheduleDateRange = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.UpdownLinesPerPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(0, 4)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 21)
        Me.Label3.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(9, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(289, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Set schedule size and rows"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(627, 37)
        Me.Panel1.TabIndex = 0
        '
        'Li
        '
        Me.Li.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Li.BackColor = System.Drawing.Color.Transparent
        Me.Li.Cursor = System.Windows.Forms.Cursors.Default
        Me.Li.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Li.ForeColor = System.Drawing.Color.Black
        Me.Li.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Li.Location = New System.Drawing.Point(11, 115)
        Me.Li.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Li.Name = "Li"
        Me.Li.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Li.Size = New System.Drawing.Size(75, 40)
        Me.Li.TabIndex = 5
        Me.Li.Text = "Rows per page"
        Me.Li.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'WIZNEXTBUTTON
        '
        Me.WIZNEXTBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZNEXTBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZNEXTBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZNEXTBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZNEXTBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZNEXTBUTTON.Location = New System.Drawing.Point(516, 1)
        Me.WIZNEXTBUTTON.Margin = New System.Windows.Forms.Padding(4)
        Me.WIZNEXTBUTTON.Name = "WIZNEXTBUTTON"
        Me.WIZNEXTBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZNEXTBUTTON.TabIndex = 4
        Me.WIZNEXTBUTTON.Text = "next"
        Me.ToolTip1.SetToolTip(Me.WIZNEXTBUTTON, "Go on to the next page.")
        Me.WIZNEXTBUTTON.UseVisualStyleBackColor = False
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(351, 1)
        Me.WIZFINISHBUTTON.Margin = New System.Windows.Forms.Padding(4)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 3
        Me.WIZFINISHBUTTON.Text = "make chart"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Build the chart now, using the settings on this page.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'WIZBACKBUTTON
        '
        Me.WIZBACKBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZBACKBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZBACKBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZBACKBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZBACKBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZBACKBUTTON.Location = New System.Drawing.Point(21, 1)
        Me.WIZBACKBUTTON.Margin = New System.Windows.Forms.Padding(4)
        Me.WIZBACKBUTTON.Name = "WIZBACKBUTTON"
        Me.WIZBACKBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZBACKBUTTON.TabIndex = 1
        Me.WIZBACKBUTTON.Text = "back"
        Me.ToolTip1.SetToolTip(Me.WIZBACKBUTTON, "Go back to the previous page.")
        Me.WIZBACKBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(186, 1)
        Me.WIZCANCELBUTTON.Margin = New System.Windows.Forms.Padding(4)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 2
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close the wizard without building a chart.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.WIZNEXTBUTTON)
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Controls.Add(Me.WIZBACKBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 574)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(627, 37)
        Me.Panel2.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label2.Location = New System.Drawing.Point(189, 15)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(0, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UpdownLinesPerPage
        '
        Me.UpdownLinesPerPage.BackColor = System.Drawing.Color.White
        Me.UpdownLinesPerPage.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.UpdownLinesPerPage.Location = New System.Drawing.Point(89, 115)
        Me.UpdownLinesPerPage.Margin = New System.Windows.Forms.Padding(4)
        Me.UpdownLinesPerPage.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.UpdownLinesPerPage.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.UpdownLinesPerPage.Name = "UpdownLinesPerPage"
        Me.UpdownLinesPerPage.Size = New System.Drawing.Size(57, 23)
        Me.UpdownLinesPerPage.TabIndex = 6
        Me.UpdownLinesPerPage.ThousandsSeparator = True
        Me.ToolTip1.SetToolTip(Me.UpdownLinesPerPage, "The number of rows per page on " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the Milestones Pr" &
        "ofessional schedule.")
        Me.UpdownLinesPerPage.Value = New Decimal(New Integer() {6, 0, 0, 0})
        Me.ToolTip1.IsBalloon = True
        '
        'CHKLegend
        '
        Me.CHKLegend.BackColor = System.Drawing.Color.Transparent
        Me.CHKLegend.Checked = True
        Me.CHKLegend.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKLegend.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKLegend.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKLegend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKLegend.Location = New System.Drawing.Point(322, 474)
        Me.CHKLegend.Margin = New System.Windows.Forms.Padding(4)
        Me.CHKLegend.Name = "CHKLegend"
        Me.CHKLegend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKLegend.Size = New System.Drawing.Size(136, 27)
        Me.CHKLegend.TabIndex = 7
        Me.CHKLegend.Tag = "showlegend"
        Me.CHKLegend.Text = "Show the Legend"
        Me.ToolTip1.SetToolTip(Me.CHKLegend, "Choose whether or not " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to display a legend.")
        Me.CHKLegend.UseVisualStyleBackColor = False
        '
        'TBpagesizey
        '
        Me.TBpagesizey.AcceptsReturn = True
        Me.TBpagesizey.BackColor = System.Drawing.SystemColors.Window
        Me.TBpagesizey.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBpagesizey.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TBpagesizey.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBpagesizey.Location = New System.Drawing.Point(89, 88)
        Me.TBpagesizey.Margin = New System.Windows.Forms.Padding(4)
        Me.TBpagesizey.MaxLength = 0
        Me.TBpagesizey.Name = "TBpagesizey"
        Me.TBpagesizey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBpagesizey.Size = New System.Drawing.Size(119, 23)
        Me.TBpagesizey.TabIndex = 4
        Me.TBpagesizey.Tag = "pagesizey"
        Me.TBpagesizey.Text = "8.5"
        Me.ToolTip1.SetToolTip(Me.TBpagesizey, "The height of the resulting " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Milestones Professional ch" &
        "art.")
        '
        'CBPaperSizes
        '
        Me.CBPaperSizes.BackColor = System.Drawing.SystemColors.Window
        Me.CBPaperSizes.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBPaperSizes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBPaperSizes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBPaperSizes.Items.AddRange(New Object() {"Letter Size(11 by 8.5 in)", "Legal Size(14 by 8.5 in)", "Ansi B(17 by 11 in)", "Ansi C(22 by 27 in)", "Ansi D(34 by 22 in)", "Ansi E(44 by 34 in)", "A4(29.7 by 21 cm)", "A3(42 by 29.7 cm)", "A2(59.4 by 43 cm)", "A1(84.1 by 59.4 cm)", "A0(118 by 84.1 cm)", "Executive Size(10.75 by 7.25 in)", "Custom"})
        Me.CBPaperSizes.Location = New System.Drawing.Point(8, 25)
        Me.CBPaperSizes.Margin = New System.Windows.Forms.Padding(4)
        Me.CBPaperSizes.Name = "CBPaperSizes"
        Me.CBPaperSizes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBPaperSizes.Size = New System.Drawing.Size(203, 21)
        Me.CBPaperSizes.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.CBPaperSizes, "List of paper sizes.  Note that if " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the width chosen i" &
        "s not large enough" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for the columns selected, then the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "widt" &
        "h will be increased.")
        '
        'TBpagesizex
        '
        Me.TBpagesizex.AcceptsReturn = True
        Me.TBpagesizex.BackColor = System.Drawing.SystemColors.Window
        Me.TBpagesizex.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBpagesizex.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TBpagesizex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBpagesizex.Location = New System.Drawing.Point(88, 56)
        Me.TBpagesizex.Margin = New System.Windows.Forms.Padding(4)
        Me.TBpagesizex.MaxLength = 0
        Me.TBpagesizex.Name = "TBpagesizex"
        Me.TBpagesizex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBpagesizex.Size = New System.Drawing.Size(123, 23)
        Me.TBpagesizex.TabIndex = 2
        Me.TBpagesizex.Tag = "pagesizex"
        Me.TBpagesizex.Text = "11.0"
        Me.ToolTip1.SetToolTip(Me.TBpagesizex, "The width of the resulting " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Milestones Professional ch" &
        "art.")
        '
        'TBtitle1override
        '
        Me.TBtitle1override.AcceptsReturn = True
        Me.TBtitle1override.BackColor = System.Drawing.SystemColors.Window
        Me.TBtitle1override.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBtitle1override.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBtitle1override.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBtitle1override.Location = New System.Drawing.Point(4, 25)
        Me.TBtitle1override.Margin = New System.Windows.Forms.Padding(4)
        Me.TBtitle1override.MaxLength = 0
        Me.TBtitle1override.Name = "TBtitle1override"
        Me.TBtitle1override.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBtitle1override.Size = New System.Drawing.Size(252, 21)
        Me.TBtitle1override.TabIndex = 0
        Me.TBtitle1override.Tag = "title1override"
        Me.ToolTip1.SetToolTip(Me.TBtitle1override, "The first line of the chart title.")
        '
        'TBtitle2override
        '
        Me.TBtitle2override.AcceptsReturn = True
        Me.TBtitle2override.BackColor = System.Drawing.SystemColors.Window
        Me.TBtitle2override.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBtitle2override.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBtitle2override.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBtitle2override.Location = New System.Drawing.Point(4, 54)
        Me.TBtitle2override.Margin = New System.Windows.Forms.Padding(4)
        Me.TBtitle2override.MaxLength = 0
        Me.TBtitle2override.Name = "TBtitle2override"
        Me.TBtitle2override.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBtitle2override.Size = New System.Drawing.Size(252, 21)
        Me.TBtitle2override.TabIndex = 1
        Me.TBtitle2override.Tag = "title2override"
        Me.ToolTip1.SetToolTip(Me.TBtitle2override, "An optional second line of the chart title.")
        '
        'TBtitle3override
        '
        Me.TBtitle3override.AcceptsReturn = True
        Me.TBtitle3override.BackColor = System.Drawing.SystemColors.Window
        Me.TBtitle3override.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBtitle3override.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBtitle3override.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBtitle3override.Location = New System.Drawing.Point(4, 83)
        Me.TBtitle3override.Margin = New System.Windows.Forms.Padding(4)
        Me.TBtitle3override.MaxLength = 0
        Me.TBtitle3override.Name = "TBtitle3override"
        Me.TBtitle3override.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBtitle3override.Size = New System.Drawing.Size(252, 21)
        Me.TBtitle3override.TabIndex = 2
        Me.TBtitle3override.Tag = "title3override"
        Me.ToolTip1.SetToolTip(Me.TBtitle3override, "An optional third line of the chart title.")
        '
        'CHKMagnify
        '
        Me.CHKMagnify.AutoSize = True
        Me.CHKMagnify.BackColor = System.Drawing.Color.Transparent
        Me.CHKMagnify.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.CHKMagnify.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CHKMagnify.Location = New System.Drawing.Point(41, 541)
        Me.CHKMagnify.Name = "CHKMagnify"
        Me.CHKMagnify.Size = New System.Drawing.Size(111, 22)
        Me.CHKMagnify.TabIndex = 40
        Me.CHKMagnify.Text = "Magnify from"
        Me.CHKMagnify.UseVisualStyleBackColor = False
        '
        'DTPMagnifyFrom
        '
        Me.DTPMagnifyFrom.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DTPMagnifyFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPMagnifyFrom.Location = New System.Drawing.Point(167, 541)
        Me.DTPMagnifyFrom.Name = "DTPMagnifyFrom"
        Me.DTPMagnifyFrom.Size = New System.Drawing.Size(105, 23)
        Me.DTPMagnifyFrom.TabIndex = 41
        '
        'LBLMagnifyTo
        '
        Me.LBLMagnifyTo.AutoSize = True
        Me.LBLMagnifyTo.BackColor = System.Drawing.Color.Transparent
        Me.LBLMagnifyTo.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LBLMagnifyTo.Location = New System.Drawing.Point(287, 545)
        Me.LBLMagnifyTo.Name = "LBLMagnifyTo"
        Me.LBLMagnifyTo.Size = New System.Drawing.Size(18, 15)
        Me.LBLMagnifyTo.TabIndex = 42
        Me.LBLMagnifyTo.Text = "to"
        '
        'DTPMagnifyTo
        '
        Me.DTPMagnifyTo.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DTPMagnifyTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPMagnifyTo.Location = New System.Drawing.Point(320, 541)
        Me.DTPMagnifyTo.Name = "DTPMagnifyTo"
        Me.DTPMagnifyTo.Size = New System.Drawing.Size(105, 23)
        Me.DTPMagnifyTo.TabIndex = 43
        '
        'LBLMagnifyBy
        '
        Me.LBLMagnifyBy.AutoSize = True
        Me.LBLMagnifyBy.BackColor = System.Drawing.Color.Transparent
        Me.LBLMagnifyBy.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LBLMagnifyBy.Location = New System.Drawing.Point(446, 545)
        Me.LBLMagnifyBy.Name = "LBLMagnifyBy"
        Me.LBLMagnifyBy.Size = New System.Drawing.Size(20, 15)
        Me.LBLMagnifyBy.TabIndex = 44
        Me.LBLMagnifyBy.Text = "by"
        '
        'CBMagnifyFactor
        '
        Me.CBMagnifyFactor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBMagnifyFactor.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBMagnifyFactor.Items.AddRange(New Object() {"2", "3", "4"})
        Me.CBMagnifyFactor.Location = New System.Drawing.Point(475, 541)
        Me.CBMagnifyFactor.Name = "CBMagnifyFactor"
        Me.CBMagnifyFactor.Size = New System.Drawing.Size(48, 23)
        Me.CBMagnifyFactor.TabIndex = 45
        '
        'LBLMagnifyTimes
        '
        Me.LBLMagnifyTimes.AutoSize = True
        Me.LBLMagnifyTimes.BackColor = System.Drawing.Color.Transparent
        Me.LBLMagnifyTimes.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LBLMagnifyTimes.Location = New System.Drawing.Point(533, 545)
        Me.LBLMagnifyTimes.Name = "LBLMagnifyTimes"
        Me.LBLMagnifyTimes.Size = New System.Drawing.Size(36, 15)
        Me.LBLMagnifyTimes.TabIndex = 46
        Me.LBLMagnifyTimes.Text = "times"
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.Color.White
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture2.Location = New System.Drawing.Point(90, 52)
        Me.Picture2.Margin = New System.Windows.Forms.Padding(4)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(435, 280)
        Me.Picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture2.TabIndex = 2
        Me.Picture2.TabStop = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(11, 56)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(69, 22)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Width"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.TBtitle3override)
        Me.GroupBox2.Controls.Add(Me.TBtitle2override)
        Me.GroupBox2.Controls.Add(Me.TBtitle1override)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Heading)
        Me.GroupBox2.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GroupBox2.Location = New System.Drawing.Point(322, 349)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(274, 114)
        Me.GroupBox2.TabIndex = 4
        '
        'GroupBox2_Heading
        '
        Me.GroupBox2_Heading.AutoSize = True
        Me.GroupBox2_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox2_Heading.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox2_Heading.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GroupBox2_Heading.Name = "GroupBox2_Heading"
        Me.GroupBox2_Heading.Size = New System.Drawing.Size(36, 18)
        Me.GroupBox2_Heading.TabIndex = 990
        Me.GroupBox2_Heading.Text = "Title"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Li)
        Me.GroupBox1.Controls.Add(Me.TBpagesizey)
        Me.GroupBox1.Controls.Add(Me.UpdownLinesPerPage)
        Me.GroupBox1.Controls.Add(Me.CBPaperSizes)
        Me.GroupBox1.Controls.Add(Me.TBpagesizex)
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Heading)
        Me.GroupBox1.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GroupBox1.Location = New System.Drawing.Point(43, 348)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(254, 159)
        Me.GroupBox1.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(6, 89)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(75, 26)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Height"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox1_Heading
        '
        Me.GroupBox1_Heading.AutoSize = True
        Me.GroupBox1_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox1_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox1_Heading.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GroupBox1_Heading.Name = "GroupBox1_Heading"
        Me.GroupBox1_Heading.Size = New System.Drawing.Size(108, 18)
        Me.GroupBox1_Heading.TabIndex = 990
        Me.GroupBox1_Heading.Text = "Size and density"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Silver
        Me.GroupBox3.Location = New System.Drawing.Point(13, 340)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(604, 1)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        '
        'ScheduleDateRange
        '
        Me.ScheduleDateRange.AutoSize = True
        Me.ScheduleDateRange.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.ScheduleDateRange.Location = New System.Drawing.Point(40, 516)
        Me.ScheduleDateRange.Name = "ScheduleDateRange"
        Me.ScheduleDateRange.Size = New System.Drawing.Size(134, 18)
        Me.ScheduleDateRange.TabIndex = 996
        Me.ScheduleDateRange.Text = "Schedule date range"
        '
        'FormXLSWizardLayout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(627, 611)
        Me.Controls.Add(Me.ScheduleDateRange)
        Me.Controls.Add(Me.CHKMagnify)
        Me.Controls.Add(Me.CHKLegend)
        Me.Controls.Add(Me.DTPMagnifyFrom)
        Me.Controls.Add(Me.LBLMagnifyTo)
        Me.Controls.Add(Me.DTPMagnifyTo)
        Me.Controls.Add(Me.LBLMagnifyBy)
        Me.Controls.Add(Me.CBMagnifyFactor)
        Me.Controls.Add(Me.LBLMagnifyTimes)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Picture2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSWizardLayout"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.UpdownLinesPerPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Li As System.Windows.Forms.Label
    Friend WithEvents WIZNEXTBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZBACKBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UpdownLinesPerPage As System.Windows.Forms.NumericUpDown
    Public WithEvents CHKLegend As System.Windows.Forms.CheckBox
    Friend WithEvents CHKMagnify As CheckBox
    Friend WithEvents DTPMagnifyFrom As DateTimePicker
    Friend WithEvents LBLMagnifyTo As Label
    Friend WithEvents DTPMagnifyTo As DateTimePicker
    Friend WithEvents LBLMagnifyBy As Label
    Friend WithEvents CBMagnifyFactor As ComboBox
    Friend WithEvents LBLMagnifyTimes As Label
    Public WithEvents TBpagesizey As System.Windows.Forms.TextBox
    Public WithEvents CBPaperSizes As ComboBox
    Public WithEvents TBpagesizex As System.Windows.Forms.TextBox
    Public WithEvents Picture2 As System.Windows.Forms.PictureBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2_Heading As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1_Heading As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents TBtitle3override As System.Windows.Forms.TextBox
    Public WithEvents TBtitle2override As System.Windows.Forms.TextBox
    Public WithEvents TBtitle1override As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents ScheduleDateRange As Label
End Class
