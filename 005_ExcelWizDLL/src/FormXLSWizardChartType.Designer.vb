<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSWizardChartType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSWizardChartType))
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.BTN_Back = New System.Windows.Forms.Button()
        Me.BTN_MakeChart = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Next = New System.Windows.Forms.Button()
        Me.BTN_LoadTemplate = New System.Windows.Forms.Button()
        Me.CB_ChartType = New System.Windows.Forms.ComboBox()
        Me.CurrentTemplateLabel = New System.Windows.Forms.Label()
        Me.CurrentTemplate = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LabelAnswerToFit = New System.Windows.Forms.Label()
        Me.LabelGoodFit = New System.Windows.Forms.Label()
        Me.CHKColorUsingCellColor = New System.Windows.Forms.CheckBox()
        Me.CHK_Rollup = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DateTimePicker_StatusDate = New System.Windows.Forms.DateTimePicker()
        Me.CB_EV_PercentComplete = New System.Windows.Forms.ComboBox()
        Me.CBMajorType = New System.Windows.Forms.ComboBox()
        Me.CB_EV_ActualCost = New System.Windows.Forms.ComboBox()
        Me.lblEVPercent = New System.Windows.Forms.Label()
        Me.LBL_Icon = New System.Windows.Forms.Label()
        Me.CB_Icon = New System.Windows.Forms.ComboBox()
        Me.TXTChartDescription = New System.Windows.Forms.TextBox()
        Me.CB_EV_BAC = New System.Windows.Forms.ComboBox()
        Me.lblEVActualCost = New System.Windows.Forms.Label()
        Me.lblEVBAC = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.Transparent
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(127, 52)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(372, 240)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = False
        '
        'BTN_Back
        '
        Me.BTN_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Back.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Back.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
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
        'BTN_MakeChart
        '
        Me.BTN_MakeChart.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_MakeChart.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_MakeChart.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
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
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Cancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Cancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.BTN_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Cancel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Cancel.ForeColor = System.Drawing.Color.Black
        Me.BTN_Cancel.Location = New System.Drawing.Point(182, 1)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(88, 29)
        Me.BTN_Cancel.TabIndex = 3
        Me.BTN_Cancel.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.BTN_Cancel, "Close the wizard without building a chart.")
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_Next
        '
        Me.BTN_Next.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Next.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Next.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.BTN_Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Next.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Next.ForeColor = System.Drawing.Color.Black
        Me.BTN_Next.Location = New System.Drawing.Point(530, 1)
        Me.BTN_Next.Name = "BTN_Next"
        Me.BTN_Next.Size = New System.Drawing.Size(88, 29)
        Me.BTN_Next.TabIndex = 4
        Me.BTN_Next.Text = "next"
        Me.ToolTip1.SetToolTip(Me.BTN_Next, "Go on to the next page.")
        Me.BTN_Next.UseVisualStyleBackColor = False
        '
        'BTN_LoadTemplate
        '
        Me.BTN_LoadTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_LoadTemplate.FlatAppearance.BorderSize = 0
        Me.BTN_LoadTemplate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BTN_LoadTemplate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_LoadTemplate.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTN_LoadTemplate.ForeColor = System.Drawing.Color.Black
        Me.BTN_LoadTemplate.Location = New System.Drawing.Point(22, 81)
        Me.BTN_LoadTemplate.Name = "BTN_LoadTemplate"
        Me.BTN_LoadTemplate.Size = New System.Drawing.Size(206, 26)
        Me.BTN_LoadTemplate.TabIndex = 8
        Me.BTN_LoadTemplate.Text = "load personal template"
        Me.ToolTip1.SetToolTip(Me.BTN_LoadTemplate, "Use one of your own Milestones templates instead of a built-in chart type.")
        Me.BTN_LoadTemplate.UseVisualStyleBackColor = False
        '
        'CB_ChartType
        '
        Me.CB_ChartType.BackColor = System.Drawing.SystemColors.Window
        Me.CB_ChartType.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CB_ChartType.FormattingEnabled = True
        Me.CB_ChartType.Items.AddRange(New Object() {"Basic Gantt", "Basic Gantt 2", "Basic Gantt 3", "Basic Gantt 4", "Basic Gantt 5", "Basic Gantt 6", "Birds on the Wire", "Finish Dates"})
        Me.CB_ChartType.Location = New System.Drawing.Point(22, 52)
        Me.CB_ChartType.Name = "CB_ChartType"
        Me.CB_ChartType.Size = New System.Drawing.Size(206, 23)
        Me.CB_ChartType.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CB_ChartType, "The built-in chart type to build. The picture shows what it looks like.")
        '
        'CurrentTemplateLabel
        '
        Me.CurrentTemplateLabel.AutoSize = True
        Me.CurrentTemplateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CurrentTemplateLabel.Location = New System.Drawing.Point(17, 118)
        Me.CurrentTemplateLabel.Name = "CurrentTemplateLabel"
        Me.CurrentTemplateLabel.Size = New System.Drawing.Size(96, 15)
        Me.CurrentTemplateLabel.TabIndex = 11
        Me.CurrentTemplateLabel.Text = "Template in use: "
        '
        'CurrentTemplate
        '
        Me.CurrentTemplate.AutoSize = True
        Me.CurrentTemplate.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CurrentTemplate.Location = New System.Drawing.Point(119, 118)
        Me.CurrentTemplate.Name = "CurrentTemplate"
        Me.CurrentTemplate.Size = New System.Drawing.Size(50, 15)
        Me.CurrentTemplate.TabIndex = 12
        Me.CurrentTemplate.Text = " ________"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(627, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(9, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(245, 30)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Try a built-in template"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.LabelAnswerToFit)
        Me.GroupBox1.Controls.Add(Me.LabelGoodFit)
        Me.GroupBox1.Controls.Add(Me.CHKColorUsingCellColor)
        Me.GroupBox1.Controls.Add(Me.CHK_Rollup)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_StatusDate)
        Me.GroupBox1.Controls.Add(Me.CB_EV_PercentComplete)
        Me.GroupBox1.Controls.Add(Me.CBMajorType)
        Me.GroupBox1.Controls.Add(Me.CB_EV_ActualCost)
        Me.GroupBox1.Controls.Add(Me.lblEVPercent)
        Me.GroupBox1.Controls.Add(Me.LBL_Icon)
        Me.GroupBox1.Controls.Add(Me.CB_Icon)
        Me.GroupBox1.Controls.Add(Me.TXTChartDescription)
        Me.GroupBox1.Controls.Add(Me.CB_EV_BAC)
        Me.GroupBox1.Controls.Add(Me.lblEVActualCost)
        Me.GroupBox1.Controls.Add(Me.CurrentTemplate)
        Me.GroupBox1.Controls.Add(Me.CurrentTemplateLabel)
        Me.GroupBox1.Controls.Add(Me.lblEVBAC)
        Me.GroupBox1.Controls.Add(Me.CB_ChartType)
        Me.GroupBox1.Controls.Add(Me.BTN_LoadTemplate)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 318)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(606, 250)
        Me.GroupBox1.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(363, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 18)
        Me.Label4.TabIndex = 996
        Me.Label4.Text = "Settings"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(3, 2)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(145, 18)
        Me.Label12.TabIndex = 995
        Me.Label12.Text = "Try a built-in template"
        '
        'LabelAnswerToFit
        '
        Me.LabelAnswerToFit.AutoSize = True
        Me.LabelAnswerToFit.Location = New System.Drawing.Point(248, 229)
        Me.LabelAnswerToFit.Name = "LabelAnswerToFit"
        Me.LabelAnswerToFit.Size = New System.Drawing.Size(27, 15)
        Me.LabelAnswerToFit.TabIndex = 19
        Me.LabelAnswerToFit.Text = "Yes."
        '
        'LabelGoodFit
        '
        Me.LabelGoodFit.AutoSize = True
        Me.LabelGoodFit.Location = New System.Drawing.Point(17, 229)
        Me.LabelGoodFit.Name = "LabelGoodFit"
        Me.LabelGoodFit.Size = New System.Drawing.Size(225, 15)
        Me.LabelGoodFit.TabIndex = 18
        Me.LabelGoodFit.Text = "Is this template a good fit for this import?"
        '
        'CHKColorUsingCellColor
        '
        Me.CHKColorUsingCellColor.AutoSize = True
        Me.CHKColorUsingCellColor.Location = New System.Drawing.Point(22, 166)
        Me.CHKColorUsingCellColor.Name = "CHKColorUsingCellColor"
        Me.CHKColorUsingCellColor.Size = New System.Drawing.Size(138, 19)
        Me.CHKColorUsingCellColor.TabIndex = 21
        Me.CHKColorUsingCellColor.Text = "Color using cell color"
        Me.ToolTip1.SetToolTip(Me.CHKColorUsingCellColor, "Each task's symbols and bar take the fill color of its Task Name cell in Excel. C" &
        "ells with no fill keep the template's colors.")
        Me.CHKColorUsingCellColor.UseVisualStyleBackColor = True
        Me.CHKColorUsingCellColor.Visible = False
        '
        'CHK_Rollup
        '
        Me.CHK_Rollup.AutoSize = True
        Me.CHK_Rollup.Location = New System.Drawing.Point(22, 141)
        Me.CHK_Rollup.Name = "CHK_Rollup"
        Me.CHK_Rollup.Size = New System.Drawing.Size(110, 19)
        Me.CHK_Rollup.TabIndex = 20
        Me.CHK_Rollup.Text = "Roll up symbols"
        Me.ToolTip1.SetToolTip(Me.CHK_Rollup, "Roll each task's symbols up onto its summary bar. Milestone chart types only; nee" &
        "ds an Outline Level column mapped.")
        Me.CHK_Rollup.UseVisualStyleBackColor = True
        Me.CHK_Rollup.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(367, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 15)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Status Date"
        '
        'DateTimePicker_StatusDate
        '
        Me.DateTimePicker_StatusDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker_StatusDate.Location = New System.Drawing.Point(442, 23)
        Me.DateTimePicker_StatusDate.Margin = New System.Windows.Forms.Padding(2)
        Me.DateTimePicker_StatusDate.Name = "DateTimePicker_StatusDate"
        Me.DateTimePicker_StatusDate.Size = New System.Drawing.Size(141, 23)
        Me.DateTimePicker_StatusDate.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.DateTimePicker_StatusDate, "The chart's status date. Earned value figures and the status line are measured to" &
        " this date.")
        Me.DateTimePicker_StatusDate.Value = New Date(2026, 9, 3, 0, 0, 0, 0)
        '
        'CB_EV_PercentComplete
        '
        Me.CB_EV_PercentComplete.BackColor = System.Drawing.SystemColors.Window
        Me.CB_EV_PercentComplete.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CB_EV_PercentComplete.FormattingEnabled = True
        Me.CB_EV_PercentComplete.Location = New System.Drawing.Point(442, 104)
        Me.CB_EV_PercentComplete.Name = "CB_EV_PercentComplete"
        Me.CB_EV_PercentComplete.Size = New System.Drawing.Size(141, 23)
        Me.CB_EV_PercentComplete.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CB_EV_PercentComplete, "For an earned value chart, the column holding percent complete. For a Rag Bar Cha" &
        "rt, the column holding each task's status.")
        '
        'CBMajorType
        '
        Me.CBMajorType.BackColor = System.Drawing.SystemColors.Window
        Me.CBMajorType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBMajorType.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBMajorType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBMajorType.Location = New System.Drawing.Point(22, 27)
        Me.CBMajorType.Name = "CBMajorType"
        Me.CBMajorType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBMajorType.Size = New System.Drawing.Size(206, 23)
        Me.CBMajorType.TabIndex = 0
        Me.CBMajorType.Text = "Milestone"
        Me.ToolTip1.SetToolTip(Me.CBMajorType, "The category of chart. Picking one lists its chart types below.")
        '
        'CB_EV_ActualCost
        '
        Me.CB_EV_ActualCost.BackColor = System.Drawing.SystemColors.Window
        Me.CB_EV_ActualCost.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CB_EV_ActualCost.FormattingEnabled = True
        Me.CB_EV_ActualCost.Location = New System.Drawing.Point(442, 77)
        Me.CB_EV_ActualCost.Name = "CB_EV_ActualCost"
        Me.CB_EV_ActualCost.Size = New System.Drawing.Size(141, 23)
        Me.CB_EV_ActualCost.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CB_EV_ActualCost, "The spreadsheet column holding the cost spent on each task so far.")
        '
        'lblEVPercent
        '
        Me.lblEVPercent.AutoSize = True
        Me.lblEVPercent.Location = New System.Drawing.Point(363, 108)
        Me.lblEVPercent.Name = "lblEVPercent"
        Me.lblEVPercent.Size = New System.Drawing.Size(70, 15)
        Me.lblEVPercent.TabIndex = 9
        Me.lblEVPercent.Text = "% complete"
        '
        'LBL_Icon
        '
        Me.LBL_Icon.AutoSize = True
        Me.LBL_Icon.Location = New System.Drawing.Point(22, 199)
        Me.LBL_Icon.Name = "LBL_Icon"
        Me.LBL_Icon.Size = New System.Drawing.Size(52, 15)
        Me.LBL_Icon.TabIndex = 23
        Me.LBL_Icon.Text = "Use icon"
        Me.LBL_Icon.Visible = False
        '
        'CB_Icon
        '
        Me.CB_Icon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Icon.FormattingEnabled = True
        Me.CB_Icon.Location = New System.Drawing.Point(89, 196)
        Me.CB_Icon.Name = "CB_Icon"
        Me.CB_Icon.Size = New System.Drawing.Size(123, 23)
        Me.CB_Icon.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.CB_Icon, "A column of characters drawn as each task's symbol, in the template's symbol mar" &
        "k font. One toolbox symbol per distinct value. (none) turns it off. The same pi" &
        "ck as on the Map fields form.")
        Me.CB_Icon.Visible = False
        '
        'TXTChartDescription
        '
        Me.TXTChartDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.TXTChartDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TXTChartDescription.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.TXTChartDescription.Location = New System.Drawing.Point(310, 140)
        Me.TXTChartDescription.Multiline = True
        Me.TXTChartDescription.Name = "TXTChartDescription"
        Me.TXTChartDescription.ReadOnly = True
        Me.TXTChartDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXTChartDescription.Size = New System.Drawing.Size(284, 79)
        Me.TXTChartDescription.TabIndex = 22
        Me.TXTChartDescription.TabStop = False
        Me.TXTChartDescription.Text = "Pick a chart type to see what it shows."
        Me.ToolTip1.SetToolTip(Me.TXTChartDescription, "What the chart type selected above produces.")
        '
        'CB_EV_BAC
        '
        Me.CB_EV_BAC.BackColor = System.Drawing.SystemColors.Window
        Me.CB_EV_BAC.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CB_EV_BAC.FormattingEnabled = True
        Me.CB_EV_BAC.Location = New System.Drawing.Point(442, 50)
        Me.CB_EV_BAC.Name = "CB_EV_BAC"
        Me.CB_EV_BAC.Size = New System.Drawing.Size(141, 23)
        Me.CB_EV_BAC.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CB_EV_BAC, "The spreadsheet column holding the budget at completion for each task.")
        '
        'lblEVActualCost
        '
        Me.lblEVActualCost.AutoSize = True
        Me.lblEVActualCost.Location = New System.Drawing.Point(367, 81)
        Me.lblEVActualCost.Name = "lblEVActualCost"
        Me.lblEVActualCost.Size = New System.Drawing.Size(66, 15)
        Me.lblEVActualCost.TabIndex = 6
        Me.lblEVActualCost.Text = "Actual cost"
        '
        'lblEVBAC
        '
        Me.lblEVBAC.AutoSize = True
        Me.lblEVBAC.Location = New System.Drawing.Point(388, 54)
        Me.lblEVBAC.Name = "lblEVBAC"
        Me.lblEVBAC.Size = New System.Drawing.Size(45, 15)
        Me.lblEVBAC.TabIndex = 4
        Me.lblEVBAC.Text = "Budget"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.BTN_Back)
        Me.Panel2.Controls.Add(Me.BTN_MakeChart)
        Me.Panel2.Controls.Add(Me.BTN_Next)
        Me.Panel2.Controls.Add(Me.BTN_Cancel)
        Me.Panel2.Location = New System.Drawing.Point(0, 574)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(627, 37)
        Me.Panel2.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(9, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 21)
        Me.Label3.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Silver
        Me.GroupBox2.Location = New System.Drawing.Point(13, 300)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(604, 1)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'FormXLSWizardChartType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(627, 611)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Picture1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSWizardChartType"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents BTN_Back As System.Windows.Forms.Button
    Friend WithEvents BTN_MakeChart As System.Windows.Forms.Button
    Friend WithEvents BTN_Cancel As System.Windows.Forms.Button
    Friend WithEvents BTN_Next As System.Windows.Forms.Button
    Friend WithEvents BTN_LoadTemplate As System.Windows.Forms.Button
    Friend WithEvents CB_ChartType As System.Windows.Forms.ComboBox
    Friend WithEvents CurrentTemplateLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentTemplate As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents CBMajorType As System.Windows.Forms.ComboBox
    Friend WithEvents lblEVBAC As System.Windows.Forms.Label
    Friend WithEvents CB_EV_BAC As System.Windows.Forms.ComboBox
    Friend WithEvents lblEVActualCost As System.Windows.Forms.Label
    Friend WithEvents CB_EV_ActualCost As System.Windows.Forms.ComboBox
    Friend WithEvents lblEVPercent As System.Windows.Forms.Label
    Friend WithEvents CB_EV_PercentComplete As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_StatusDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CHK_Rollup As System.Windows.Forms.CheckBox
    Friend WithEvents CHKColorUsingCellColor As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_Icon As System.Windows.Forms.Label
    Friend WithEvents CB_Icon As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LabelAnswerToFit As System.Windows.Forms.Label
    Friend WithEvents LabelGoodFit As System.Windows.Forms.Label
    Friend WithEvents TXTChartDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
End Class
