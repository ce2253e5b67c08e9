<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardSymbologyOptions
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
        components = New ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardSymbologyOptions))
        ToolTip1 = New ToolTip(components)
        RBMilestonesSummaryDates = New RadioButton()
        CHKShadeSymbolsAndBars = New CheckBox()
        RBProjectSummaryDates = New RadioButton()
        CHKDateLine = New CheckBox()
        CHKsetpercentcompleteforindividualbars = New CheckBox()
        CHKStatusLine = New CheckBox()
        PICDateLineColor = New PictureBox()
        PICStatusLineColor = New PictureBox()
        CHKganttshowdependencies = New CheckBox()
        CHKcriticaltasksRed = New CheckBox()
        CHKcriticallinks = New CheckBox()
        WIZFINISHBUTTON = New Button()
        CHKscattersymbolsvertically = New CheckBox()
        WIZCANCELBUTTON = New Button()
        WIZBACKBUTTON = New Button()
        WIZNEXTBUTTON = New Button()
        Schedulepic = New PictureBox()
        Label2 = New Label()
        GroupBox1 = New Panel()
        GroupBox1_Heading = New Label()
        GroupBox2 = New Panel()
        GroupBox2_Heading = New Label()
        Panel1 = New Panel()
        Label6 = New Label()
        Panel2 = New Panel()
        Label1 = New Label()
        GroupBox3 = New GroupBox()
        CType(Schedulepic, ComponentModel.ISupportInitialize).BeginInit()
        CType(PICDateLineColor, ComponentModel.ISupportInitialize).BeginInit()
        CType(PICStatusLineColor, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox1.SuspendLayout()
        GroupBox2.SuspendLayout()
        Panel1.SuspendLayout()
        Panel2.SuspendLayout()
        SuspendLayout()
        '
        'ToolTip1
        '
        ToolTip1.IsBalloon = True
        '
        'RBMilestonesSummaryDates
        '
        RBMilestonesSummaryDates.AutoSize = True
        RBMilestonesSummaryDates.Font = New Font("Calibri", 11.25!)
        RBMilestonesSummaryDates.Location = New Point(32, 50)
        RBMilestonesSummaryDates.Margin = New Padding(4, 3, 4, 3)
        RBMilestonesSummaryDates.Name = "RBMilestonesSummaryDates"
        RBMilestonesSummaryDates.Size = New Size(95, 22)
        RBMilestonesSummaryDates.TabIndex = 1
        RBMilestonesSummaryDates.TabStop = True
        RBMilestonesSummaryDates.Text = "Milestones"
        ToolTip1.SetToolTip(RBMilestonesSummaryDates, "Milestones will produce an outlined " + vbCrLf + "schedule.  Summary bar symbols " + vbCrLf + "will be determined by Milestones.  " +
        vbCrLf + "Summary symbols will not be tagged.")
        RBMilestonesSummaryDates.UseVisualStyleBackColor = True
        '
        'CHKShadeSymbolsAndBars
        '
        CHKShadeSymbolsAndBars.BackColor = Color.Transparent
        CHKShadeSymbolsAndBars.Cursor = Cursors.Default
        CHKShadeSymbolsAndBars.Font = New Font("Calibri", 11.25!)
        CHKShadeSymbolsAndBars.ForeColor = SystemColors.ControlText
        CHKShadeSymbolsAndBars.Location = New Point(27, 31)
        CHKShadeSymbolsAndBars.Margin = New Padding(4, 3, 4, 3)
        CHKShadeSymbolsAndBars.Name = "CHKShadeSymbolsAndBars"
        CHKShadeSymbolsAndBars.RightToLeft = RightToLeft.No
        CHKShadeSymbolsAndBars.Size = New Size(147, 24)
        CHKShadeSymbolsAndBars.TabIndex = 0
        CHKShadeSymbolsAndBars.Tag = "bDateSensitive"
        CHKShadeSymbolsAndBars.Text = "Shade %"
        ToolTip1.SetToolTip(CHKShadeSymbolsAndBars, "Shade symbols and bars to " + vbCrLf + "reflect each task's percent " + vbCrLf + "complete.")
        CHKShadeSymbolsAndBars.UseVisualStyleBackColor = False
        '
        'RBProjectSummaryDates
        '
        RBProjectSummaryDates.AutoSize = True
        RBProjectSummaryDates.Font = New Font("Calibri", 11.25!)
        RBProjectSummaryDates.Location = New Point(32, 25)
        RBProjectSummaryDates.Margin = New Padding(4, 3, 4, 3)
        RBProjectSummaryDates.Name = "RBProjectSummaryDates"
        RBProjectSummaryDates.Size = New Size(70, 22)
        RBProjectSummaryDates.TabIndex = 0
        RBProjectSummaryDates.TabStop = True
        RBProjectSummaryDates.Text = "Project"
        ToolTip1.SetToolTip(RBProjectSummaryDates, resources.GetString("RBProjectSummaryDates.ToolTip"))
        RBProjectSummaryDates.UseVisualStyleBackColor = True
        '
        'CHKDateLine
        '
        CHKDateLine.BackColor = Color.Transparent
        CHKDateLine.Cursor = Cursors.Default
        CHKDateLine.Font = New Font("Calibri", 11.25!)
        CHKDateLine.ForeColor = SystemColors.ControlText
        CHKDateLine.Location = New Point(212, 85)
        CHKDateLine.Margin = New Padding(4, 3, 4, 3)
        CHKDateLine.Name = "CHKDateLine"
        CHKDateLine.RightToLeft = RightToLeft.No
        CHKDateLine.Size = New Size(116, 24)
        CHKDateLine.TabIndex = 5
        CHKDateLine.Tag = "currentdateshowdateline"
        CHKDateLine.Text = "Date Line"
        ToolTip1.SetToolTip(CHKDateLine, "Display a dotted line " + vbCrLf + "vertically at the current date.")
        CHKDateLine.UseVisualStyleBackColor = False
        '
        'CHKsetpercentcompleteforindividualbars
        '
        CHKsetpercentcompleteforindividualbars.AutoSize = True
        CHKsetpercentcompleteforindividualbars.BackColor = Color.Transparent
        CHKsetpercentcompleteforindividualbars.Font = New Font("Calibri", 11.25!)
        CHKsetpercentcompleteforindividualbars.Location = New Point(27, 58)
        CHKsetpercentcompleteforindividualbars.Margin = New Padding(4, 3, 4, 3)
        CHKsetpercentcompleteforindividualbars.Name = "CHKsetpercentcompleteforindividualbars"
        CHKsetpercentcompleteforindividualbars.Size = New Size(153, 22)
        CHKsetpercentcompleteforindividualbars.TabIndex = 2
        CHKsetpercentcompleteforindividualbars.Text = "% for individual bars"
        ToolTip1.SetToolTip(CHKsetpercentcompleteforindividualbars, "Sets the % complete for" + vbCrLf + "the start symbol of a bar " + vbCrLf + "instead of for task rows.")
        CHKsetpercentcompleteforindividualbars.UseVisualStyleBackColor = False
        '
        'CHKStatusLine
        '
        CHKStatusLine.AutoSize = True
        CHKStatusLine.BackColor = Color.Transparent
        CHKStatusLine.Font = New Font("Calibri", 11.25!)
        CHKStatusLine.Location = New Point(212, 112)
        CHKStatusLine.Margin = New Padding(4, 3, 4, 3)
        CHKStatusLine.Name = "CHKStatusLine"
        CHKStatusLine.Size = New Size(92, 22)
        CHKStatusLine.TabIndex = 7
        CHKStatusLine.Text = "Status line"
        ToolTip1.SetToolTip(CHKStatusLine, "The status line bulges to the left or " + vbCrLf + "right according to each task row's " + vbCrLf + "status date.")
        CHKStatusLine.UseVisualStyleBackColor = False
        '
        'PICDateLineColor
        '
        PICDateLineColor.BackColor = Color.Black
        PICDateLineColor.BorderStyle = BorderStyle.FixedSingle
        PICDateLineColor.Cursor = Cursors.Hand
        PICDateLineColor.Location = New Point(336, 89)
        PICDateLineColor.Name = "PICDateLineColor"
        PICDateLineColor.Size = New Size(36, 16)
        PICDateLineColor.TabIndex = 991
        PICDateLineColor.TabStop = False
        ToolTip1.SetToolTip(PICDateLineColor, "The color of the date line. Click to pick one.")
        '
        'PICStatusLineColor
        '
        PICStatusLineColor.BackColor = Color.Red
        PICStatusLineColor.BorderStyle = BorderStyle.FixedSingle
        PICStatusLineColor.Cursor = Cursors.Hand
        PICStatusLineColor.Location = New Point(336, 115)
        PICStatusLineColor.Name = "PICStatusLineColor"
        PICStatusLineColor.Size = New Size(36, 16)
        PICStatusLineColor.TabIndex = 992
        PICStatusLineColor.TabStop = False
        ToolTip1.SetToolTip(PICStatusLineColor, "The color of the status line. Click to pick one.")
        '
        'CHKganttshowdependencies
        '
        CHKganttshowdependencies.BackColor = Color.Transparent
        CHKganttshowdependencies.Cursor = Cursors.Default
        CHKganttshowdependencies.Font = New Font("Calibri", 11.25!)
        CHKganttshowdependencies.ForeColor = SystemColors.ControlText
        CHKganttshowdependencies.Location = New Point(27, 82)
        CHKganttshowdependencies.Margin = New Padding(4, 3, 4, 3)
        CHKganttshowdependencies.Name = "CHKganttshowdependencies"
        CHKganttshowdependencies.RightToLeft = RightToLeft.No
        CHKganttshowdependencies.Size = New Size(147, 24)
        CHKganttshowdependencies.TabIndex = 4
        CHKganttshowdependencies.Tag = "showdependencies"
        CHKganttshowdependencies.Text = "Dependencies"
        ToolTip1.SetToolTip(CHKganttshowdependencies, "Choose to show task links, " + vbCrLf + "or dependencies.")
        CHKganttshowdependencies.UseVisualStyleBackColor = False
        '
        'CHKcriticaltasksRed
        '
        CHKcriticaltasksRed.BackColor = Color.Transparent
        CHKcriticaltasksRed.Cursor = Cursors.Default
        CHKcriticaltasksRed.Font = New Font("Calibri", 11.25!)
        CHKcriticaltasksRed.ForeColor = SystemColors.ControlText
        CHKcriticaltasksRed.Location = New Point(212, 31)
        CHKcriticaltasksRed.Margin = New Padding(4, 3, 4, 3)
        CHKcriticaltasksRed.Name = "CHKcriticaltasksRed"
        CHKcriticaltasksRed.RightToLeft = RightToLeft.No
        CHKcriticaltasksRed.Size = New Size(139, 24)
        CHKcriticaltasksRed.TabIndex = 1
        CHKcriticaltasksRed.Text = "Critical tasks red"
        ToolTip1.SetToolTip(CHKcriticaltasksRed, "Choose to color red those tasks " + vbCrLf + "which are marked critical in" + vbCrLf + "Microsoft Project (Critical field" + vbCrLf + "is Yes or True)")
        CHKcriticaltasksRed.UseVisualStyleBackColor = False
        '
        'CHKcriticallinks
        '
        CHKcriticallinks.BackColor = Color.Transparent
        CHKcriticallinks.Cursor = Cursors.Default
        CHKcriticallinks.Font = New Font("Calibri", 11.25!)
        CHKcriticallinks.ForeColor = SystemColors.ControlText
        CHKcriticallinks.Location = New Point(212, 58)
        CHKcriticallinks.Margin = New Padding(4, 3, 4, 3)
        CHKcriticallinks.Name = "CHKcriticallinks"
        CHKcriticallinks.RightToLeft = RightToLeft.No
        CHKcriticallinks.Size = New Size(139, 24)
        CHKcriticallinks.TabIndex = 3
        CHKcriticallinks.Text = "Critical links red"
        ToolTip1.SetToolTip(CHKcriticallinks, "Draw the tasks on the critical path, and the links between them, in red.")
        CHKcriticallinks.UseVisualStyleBackColor = False
        '
        'WIZFINISHBUTTON
        '
        WIZFINISHBUTTON.BackColor = Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        WIZFINISHBUTTON.FlatAppearance.BorderColor = Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        WIZFINISHBUTTON.FlatStyle = FlatStyle.Flat
        WIZFINISHBUTTON.Font = New Font("Calibri", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        WIZFINISHBUTTON.ForeColor = Color.Black
        WIZFINISHBUTTON.Location = New Point(351, 5)
        WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        WIZFINISHBUTTON.Size = New Size(88, 29)
        WIZFINISHBUTTON.TabIndex = 3
        WIZFINISHBUTTON.Text = "make chart"
        ToolTip1.SetToolTip(WIZFINISHBUTTON, "Build the chart now, using the settings on this page.")
        WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'CHKscattersymbolsvertically
        '
        CHKscattersymbolsvertically.AutoSize = True
        CHKscattersymbolsvertically.Font = New Font("Calibri", 11.25!)
        CHKscattersymbolsvertically.Location = New Point(27, 112)
        CHKscattersymbolsvertically.Name = "CHKscattersymbolsvertically"
        CHKscattersymbolsvertically.Size = New Size(129, 22)
        CHKscattersymbolsvertically.TabIndex = 6
        CHKscattersymbolsvertically.Text = "Scatter vertically"
        ToolTip1.SetToolTip(CHKscattersymbolsvertically, "Spread symbols that fall on the same date up and down so they do not sit on top of each other.")
        CHKscattersymbolsvertically.UseVisualStyleBackColor = True
        CHKscattersymbolsvertically.Visible = False
        '
        'WIZCANCELBUTTON
        '
        WIZCANCELBUTTON.BackColor = Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        WIZCANCELBUTTON.FlatAppearance.BorderColor = Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        WIZCANCELBUTTON.FlatStyle = FlatStyle.Flat
        WIZCANCELBUTTON.Font = New Font("Calibri", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        WIZCANCELBUTTON.ForeColor = Color.Black
        WIZCANCELBUTTON.Location = New Point(186, 5)
        WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        WIZCANCELBUTTON.Size = New Size(88, 29)
        WIZCANCELBUTTON.TabIndex = 2
        WIZCANCELBUTTON.Text = "cancel"
        ToolTip1.SetToolTip(WIZCANCELBUTTON, "Close the wizard without building a chart.")
        WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'WIZBACKBUTTON
        '
        WIZBACKBUTTON.BackColor = Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        WIZBACKBUTTON.FlatAppearance.BorderColor = Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        WIZBACKBUTTON.FlatStyle = FlatStyle.Flat
        WIZBACKBUTTON.Font = New Font("Calibri", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        WIZBACKBUTTON.ForeColor = Color.Black
        WIZBACKBUTTON.Location = New Point(21, 5)
        WIZBACKBUTTON.Name = "WIZBACKBUTTON"
        WIZBACKBUTTON.Size = New Size(88, 29)
        WIZBACKBUTTON.TabIndex = 1
        WIZBACKBUTTON.Text = "back"
        ToolTip1.SetToolTip(WIZBACKBUTTON, "Go back to the previous page.")
        WIZBACKBUTTON.UseVisualStyleBackColor = False
        '
        'WIZNEXTBUTTON
        '
        WIZNEXTBUTTON.BackColor = Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        WIZNEXTBUTTON.FlatAppearance.BorderColor = Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        WIZNEXTBUTTON.FlatStyle = FlatStyle.Flat
        WIZNEXTBUTTON.Font = New Font("Calibri", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        WIZNEXTBUTTON.ForeColor = Color.Black
        WIZNEXTBUTTON.Location = New Point(516, 5)
        WIZNEXTBUTTON.Name = "WIZNEXTBUTTON"
        WIZNEXTBUTTON.Size = New Size(88, 29)
        WIZNEXTBUTTON.TabIndex = 4
        WIZNEXTBUTTON.Text = "next"
        ToolTip1.SetToolTip(WIZNEXTBUTTON, "Go on to the next page.")
        WIZNEXTBUTTON.UseVisualStyleBackColor = False
        '
        'Schedulepic
        '
        Schedulepic.BackColor = Color.White
        Schedulepic.Cursor = Cursors.Default
        Schedulepic.ErrorImage = Nothing
        Schedulepic.Font = New Font("Arial", 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Schedulepic.ForeColor = SystemColors.ControlText
        Schedulepic.Location = New Point(90, 52)
        Schedulepic.Margin = New Padding(4, 3, 4, 3)
        Schedulepic.Name = "Schedulepic"
        Schedulepic.RightToLeft = RightToLeft.No
        Schedulepic.Size = New Size(435, 280)
        Schedulepic.SizeMode = PictureBoxSizeMode.StretchImage
        Schedulepic.TabIndex = 2
        Schedulepic.TabStop = False
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.BackColor = Color.Transparent
        Label2.Cursor = Cursors.Default
        Label2.Font = New Font("Calibri", 14.25!)
        Label2.ForeColor = SystemColors.ActiveCaptionText
        Label2.Location = New Point(150, 11)
        Label2.Name = "Label2"
        Label2.RightToLeft = RightToLeft.No
        Label2.Size = New Size(0, 23)
        Label2.TabIndex = 1
        Label2.TextAlign = ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        GroupBox1.BackColor = Color.White
        GroupBox1.Controls.Add(RBMilestonesSummaryDates)
        GroupBox1.Controls.Add(RBProjectSummaryDates)
        GroupBox1.Controls.Add(GroupBox1_Heading)
        GroupBox1.Font = New Font("Calibri", 11.25!)
        GroupBox1.Location = New Point(16, 360)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(200, 167)
        GroupBox1.TabIndex = 3
        '
        'GroupBox1_Heading
        '
        GroupBox1_Heading.AutoSize = True
        GroupBox1_Heading.BackColor = Color.Transparent
        GroupBox1_Heading.Font = New Font("Calibri", 11.25!, FontStyle.Bold)
        GroupBox1_Heading.ForeColor = Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        GroupBox1_Heading.Location = New Point(4, 3)
        GroupBox1_Heading.Name = "GroupBox1_Heading"
        GroupBox1_Heading.Size = New Size(95, 18)
        GroupBox1_Heading.TabIndex = 990
        GroupBox1_Heading.Text = "Summary bars"
        '
        'GroupBox2
        '
        GroupBox2.BackColor = Color.White
        GroupBox2.Controls.Add(PICDateLineColor)
        GroupBox2.Controls.Add(PICStatusLineColor)
        GroupBox2.Controls.Add(CHKcriticallinks)
        GroupBox2.Controls.Add(CHKsetpercentcompleteforindividualbars)
        GroupBox2.Controls.Add(CHKShadeSymbolsAndBars)
        GroupBox2.Controls.Add(CHKcriticaltasksRed)
        GroupBox2.Controls.Add(CHKStatusLine)
        GroupBox2.Controls.Add(CHKganttshowdependencies)
        GroupBox2.Controls.Add(CHKDateLine)
        GroupBox2.Controls.Add(CHKscattersymbolsvertically)
        GroupBox2.Controls.Add(GroupBox2_Heading)
        GroupBox2.Font = New Font("Calibri", 11.25!)
        GroupBox2.Location = New Point(231, 360)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(384, 167)
        GroupBox2.TabIndex = 4
        '
        'GroupBox2_Heading
        '
        GroupBox2_Heading.AutoSize = True
        GroupBox2_Heading.BackColor = Color.Transparent
        GroupBox2_Heading.Font = New Font("Calibri", 11.25!, FontStyle.Bold)
        GroupBox2_Heading.ForeColor = Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        GroupBox2_Heading.Location = New Point(4, 3)
        GroupBox2_Heading.Name = "GroupBox2_Heading"
        GroupBox2_Heading.Size = New Size(57, 18)
        GroupBox2_Heading.TabIndex = 990
        GroupBox2_Heading.Text = "Options"
        '
        'Panel1
        '
        Panel1.BackColor = Color.White
        Panel1.Controls.Add(Label6)
        Panel1.Location = New Point(0, 0)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(627, 37)
        Panel1.TabIndex = 0
        '
        'Label6
        '
        Label6.AutoSize = True
        Label6.Font = New Font("Segoe UI", 16.0!, FontStyle.Bold)
        Label6.ForeColor = Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Label6.Location = New Point(9, 5)
        Label6.Name = "Label6"
        Label6.Size = New Size(260, 30)
        Label6.TabIndex = 0
        Label6.Text = "Pick symbology options"
        '
        'Panel2
        '
        Panel2.BackColor = Color.White
        Panel2.Controls.Add(Label1)
        Panel2.Controls.Add(WIZNEXTBUTTON)
        Panel2.Controls.Add(WIZBACKBUTTON)
        Panel2.Controls.Add(WIZCANCELBUTTON)
        Panel2.Controls.Add(WIZFINISHBUTTON)
        Panel2.Location = New Point(0, 574)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(627, 37)
        Panel2.TabIndex = 5
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Font = New Font("Segoe UI Semibold", 12.0!, FontStyle.Bold)
        Label1.ForeColor = Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Label1.Location = New Point(9, 5)
        Label1.Name = "Label1"
        Label1.Size = New Size(0, 21)
        Label1.TabIndex = 0
        '
        'GroupBox3
        '
        GroupBox3.BackColor = Color.Silver
        GroupBox3.Location = New Point(13, 340)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(604, 1)
        GroupBox3.TabIndex = 995
        GroupBox3.TabStop = False
        '
        'FormWizardSymbologyOptions
        '
        AutoScaleDimensions = New SizeF(96.0!, 96.0!)
        AutoScaleMode = AutoScaleMode.Dpi
        BackColor = Color.White
        ClientSize = New Size(621, 611)
        Controls.Add(GroupBox3)
        Controls.Add(Panel2)
        Controls.Add(Panel1)
        Controls.Add(GroupBox2)
        Controls.Add(GroupBox1)
        Controls.Add(Label2)
        Controls.Add(Schedulepic)
        FormBorderStyle = FormBorderStyle.None
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MaximizeBox = False
        MinimizeBox = False
        Name = "FormWizardSymbologyOptions"
        TopMost = True
        CType(Schedulepic, ComponentModel.ISupportInitialize).EndInit()
        CType(PICDateLineColor, ComponentModel.ISupportInitialize).EndInit()
        CType(PICStatusLineColor, ComponentModel.ISupportInitialize).EndInit()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        Panel2.ResumeLayout(False)
        Panel2.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Public WithEvents ToolTip1 As ToolTip
    Friend WithEvents RBMilestonesSummaryDates As RadioButton
    Public WithEvents CHKShadeSymbolsAndBars As CheckBox
    Friend WithEvents RBProjectSummaryDates As RadioButton
    Public WithEvents CHKDateLine As CheckBox
    Friend WithEvents CHKsetpercentcompleteforindividualbars As CheckBox
    Friend WithEvents CHKStatusLine As CheckBox
    Friend WithEvents PICDateLineColor As PictureBox
    Friend WithEvents PICStatusLineColor As PictureBox
    Public WithEvents CHKganttshowdependencies As CheckBox
    Public WithEvents CHKcriticaltasksRed As CheckBox
    Public WithEvents Schedulepic As PictureBox
    Public WithEvents Label2 As Label
    Friend WithEvents CHKscattersymbolsvertically As CheckBox
    Friend WithEvents WIZFINISHBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents WIZBACKBUTTON As Button
    Friend WithEvents WIZNEXTBUTTON As Button
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents GroupBox1_Heading As Label
    Friend WithEvents GroupBox2 As Panel
    Friend WithEvents GroupBox2_Heading As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label1 As Label
    Public WithEvents CHKcriticallinks As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
End Class
