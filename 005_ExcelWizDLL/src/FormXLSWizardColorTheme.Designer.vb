<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSWizardColorTheme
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSWizardColorTheme))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Back = New System.Windows.Forms.Button()
        Me.BTN_MakeChart = New System.Windows.Forms.Button()
        Me.CHKLeaveOutGridlines = New System.Windows.Forms.CheckBox()
        Me.CHKHighlights = New System.Windows.Forms.CheckBox()
        Me.CHKToolBoxColors = New System.Windows.Forms.CheckBox()
        Me.CBColorThemeShading = New System.Windows.Forms.ComboBox()
        Me.CBcolortheme = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.GroupBox2_Heading = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.GroupBox1_Heading = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GridLinesPanel = New System.Windows.Forms.Panel()
        Me.CHKYearlyGridLines = New System.Windows.Forms.CheckBox()
        Me.CHKQuarterlyGridLines = New System.Windows.Forms.CheckBox()
        Me.CHKMonthlyGridLines = New System.Windows.Forms.CheckBox()
        Me.CHKWeeklyGridLines = New System.Windows.Forms.CheckBox()
        Me.CHKDailyGridLines = New System.Windows.Forms.CheckBox()
        Me.GridLinesHeading = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GridLinesPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Cancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Cancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.BTN_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Cancel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Cancel.ForeColor = System.Drawing.Color.Black
        Me.BTN_Cancel.Location = New System.Drawing.Point(269, 2)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(88, 29)
        Me.BTN_Cancel.TabIndex = 2
        Me.BTN_Cancel.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.BTN_Cancel, "Close the wizard without building a chart.")
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_Back
        '
        Me.BTN_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Back.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Back.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.BTN_Back.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Back.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Back.ForeColor = System.Drawing.Color.Black
        Me.BTN_Back.Location = New System.Drawing.Point(8, 2)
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
        Me.BTN_MakeChart.Location = New System.Drawing.Point(530, 2)
        Me.BTN_MakeChart.Name = "BTN_MakeChart"
        Me.BTN_MakeChart.Size = New System.Drawing.Size(88, 29)
        Me.BTN_MakeChart.TabIndex = 1
        Me.BTN_MakeChart.Text = "make chart"
        Me.ToolTip1.SetToolTip(Me.BTN_MakeChart, "Build the chart now, using the settings on this page.")
        Me.BTN_MakeChart.UseVisualStyleBackColor = False
        '
        'CHKLeaveOutGridlines
        '
        Me.CHKLeaveOutGridlines.AutoSize = True
        Me.CHKLeaveOutGridlines.BackColor = System.Drawing.Color.Transparent
        Me.CHKLeaveOutGridlines.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKLeaveOutGridlines.Location = New System.Drawing.Point(10, 25)
        Me.CHKLeaveOutGridlines.Name = "CHKLeaveOutGridlines"
        Me.CHKLeaveOutGridlines.Size = New System.Drawing.Size(210, 22)
        Me.CHKLeaveOutGridlines.TabIndex = 0
        Me.CHKLeaveOutGridlines.Text = "Leave out horizontal gridlines"
        Me.ToolTip1.SetToolTip(Me.CHKLeaveOutGridlines, "Select to omit gridlines " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "when color theme is applied.")
        Me.CHKLeaveOutGridlines.UseVisualStyleBackColor = False
        '
        'CHKHighlights
        '
        Me.CHKHighlights.BackColor = System.Drawing.Color.Transparent
        Me.CHKHighlights.Checked = True
        Me.CHKHighlights.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKHighlights.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKHighlights.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKHighlights.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKHighlights.Location = New System.Drawing.Point(10, 85)
        Me.CHKHighlights.Name = "CHKHighlights"
        Me.CHKHighlights.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKHighlights.Size = New System.Drawing.Size(179, 22)
        Me.CHKHighlights.TabIndex = 1
        Me.CHKHighlights.Tag = "showlegend"
        Me.CHKHighlights.Text = "Highlights && shadows"
        Me.ToolTip1.SetToolTip(Me.CHKHighlights, "Choose to add highlights and shadows.")
        Me.CHKHighlights.UseVisualStyleBackColor = False
        '
        'CHKToolBoxColors
        '
        Me.CHKToolBoxColors.AutoSize = True
        Me.CHKToolBoxColors.BackColor = System.Drawing.Color.Transparent
        Me.CHKToolBoxColors.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKToolBoxColors.Location = New System.Drawing.Point(10, 55)
        Me.CHKToolBoxColors.Name = "CHKToolBoxColors"
        Me.CHKToolBoxColors.Size = New System.Drawing.Size(164, 22)
        Me.CHKToolBoxColors.TabIndex = 2
        Me.CHKToolBoxColors.Text = "Include toolbox colors"
        Me.ToolTip1.SetToolTip(Me.CHKToolBoxColors, "Select if toolbox colors should " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "be used when co" & _
        "lor theme is applied.")
        Me.CHKToolBoxColors.UseVisualStyleBackColor = False
        '
        'CBColorThemeShading
        '
        Me.CBColorThemeShading.BackColor = System.Drawing.SystemColors.Window
        Me.CBColorThemeShading.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBColorThemeShading.FormattingEnabled = True
        Me.CBColorThemeShading.Items.AddRange(New Object() {"Use Outline Shading", "Use Schedule Shading", "No Task Row Shading"})
        Me.CBColorThemeShading.Location = New System.Drawing.Point(25, 63)
        Me.CBColorThemeShading.Name = "CBColorThemeShading"
        Me.CBColorThemeShading.Size = New System.Drawing.Size(215, 21)
        Me.CBColorThemeShading.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CBColorThemeShading, "How the theme's colors are applied to the rows.")
        '
        'CBcolortheme
        '
        Me.CBcolortheme.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolortheme.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolortheme.FormattingEnabled = True
        Me.CBcolortheme.Location = New System.Drawing.Point(25, 25)
        Me.CBcolortheme.Name = "CBcolortheme"
        Me.CBcolortheme.Size = New System.Drawing.Size(215, 21)
        Me.CBcolortheme.TabIndex = 0
        Me.CBcolortheme.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolortheme, "List of available color themes.")
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.BTN_Cancel)
        Me.Panel2.Controls.Add(Me.BTN_Back)
        Me.Panel2.Controls.Add(Me.BTN_MakeChart)
        Me.Panel2.Location = New System.Drawing.Point(2, 574)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(627, 37)
        Me.Panel2.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(9, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(279, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Apply color and grid lines"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(2, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(627, 37)
        Me.Panel1.TabIndex = 5
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(90, 52)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(435, 280)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.CHKLeaveOutGridlines)
        Me.GroupBox2.Controls.Add(Me.CHKHighlights)
        Me.GroupBox2.Controls.Add(Me.CHKToolBoxColors)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Heading)
        Me.GroupBox2.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GroupBox2.Location = New System.Drawing.Point(346, 359)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(228, 119)
        Me.GroupBox2.TabIndex = 6
        '
        'GroupBox2_Heading
        '
        Me.GroupBox2_Heading.AutoSize = True
        Me.GroupBox2_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox2_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox2_Heading.Name = "GroupBox2_Heading"
        Me.GroupBox2_Heading.Size = New System.Drawing.Size(57, 18)
        Me.GroupBox2_Heading.TabIndex = 990
        Me.GroupBox2_Heading.Text = "Options"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CBColorThemeShading)
        Me.GroupBox1.Controls.Add(Me.CBcolortheme)
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Heading)
        Me.GroupBox1.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GroupBox1.Location = New System.Drawing.Point(53, 359)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 104)
        Me.GroupBox1.TabIndex = 5
        '
        'GroupBox1_Heading
        '
        Me.GroupBox1_Heading.AutoSize = True
        Me.GroupBox1_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox1_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox1_Heading.Name = "GroupBox1_Heading"
        Me.GroupBox1_Heading.Size = New System.Drawing.Size(87, 18)
        Me.GroupBox1_Heading.TabIndex = 990
        Me.GroupBox1_Heading.Text = "Pick a theme"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Silver
        Me.GroupBox3.Location = New System.Drawing.Point(13, 340)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(604, 1)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        '
        'GridLinesPanel
        '
        Me.GridLinesPanel.BackColor = System.Drawing.Color.White
        Me.GridLinesPanel.Controls.Add(Me.CHKYearlyGridLines)
        Me.GridLinesPanel.Controls.Add(Me.CHKQuarterlyGridLines)
        Me.GridLinesPanel.Controls.Add(Me.CHKMonthlyGridLines)
        Me.GridLinesPanel.Controls.Add(Me.CHKWeeklyGridLines)
        Me.GridLinesPanel.Controls.Add(Me.CHKDailyGridLines)
        Me.GridLinesPanel.Controls.Add(Me.GridLinesHeading)
        Me.GridLinesPanel.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GridLinesPanel.Location = New System.Drawing.Point(53, 498)
        Me.GridLinesPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.GridLinesPanel.Name = "GridLinesPanel"
        Me.GridLinesPanel.Size = New System.Drawing.Size(521, 59)
        Me.GridLinesPanel.TabIndex = 991
        '
        'CHKYearlyGridLines
        '
        Me.CHKYearlyGridLines.AutoSize = True
        Me.CHKYearlyGridLines.Location = New System.Drawing.Point(340, 21)
        Me.CHKYearlyGridLines.Name = "CHKYearlyGridLines"
        Me.CHKYearlyGridLines.Size = New System.Drawing.Size(64, 22)
        Me.CHKYearlyGridLines.TabIndex = 995
        Me.CHKYearlyGridLines.Text = "Yearly"
        Me.CHKYearlyGridLines.UseVisualStyleBackColor = True
        '
        'CHKQuarterlyGridLines
        '
        Me.CHKQuarterlyGridLines.AutoSize = True
        Me.CHKQuarterlyGridLines.Location = New System.Drawing.Point(248, 21)
        Me.CHKQuarterlyGridLines.Name = "CHKQuarterlyGridLines"
        Me.CHKQuarterlyGridLines.Size = New System.Drawing.Size(86, 22)
        Me.CHKQuarterlyGridLines.TabIndex = 994
        Me.CHKQuarterlyGridLines.Text = "Quarterly"
        Me.CHKQuarterlyGridLines.UseVisualStyleBackColor = True
        '
        'CHKMonthlyGridLines
        '
        Me.CHKMonthlyGridLines.AutoSize = True
        Me.CHKMonthlyGridLines.Location = New System.Drawing.Point(163, 21)
        Me.CHKMonthlyGridLines.Name = "CHKMonthlyGridLines"
        Me.CHKMonthlyGridLines.Size = New System.Drawing.Size(79, 22)
        Me.CHKMonthlyGridLines.TabIndex = 993
        Me.CHKMonthlyGridLines.Text = "Monthly"
        Me.CHKMonthlyGridLines.UseVisualStyleBackColor = True
        '
        'CHKWeeklyGridLines
        '
        Me.CHKWeeklyGridLines.AutoSize = True
        Me.CHKWeeklyGridLines.Location = New System.Drawing.Point(84, 21)
        Me.CHKWeeklyGridLines.Name = "CHKWeeklyGridLines"
        Me.CHKWeeklyGridLines.Size = New System.Drawing.Size(73, 22)
        Me.CHKWeeklyGridLines.TabIndex = 992
        Me.CHKWeeklyGridLines.Text = "Weekly"
        Me.CHKWeeklyGridLines.UseVisualStyleBackColor = True
        '
        'CHKDailyGridLines
        '
        Me.CHKDailyGridLines.AutoSize = True
        Me.CHKDailyGridLines.Location = New System.Drawing.Point(23, 21)
        Me.CHKDailyGridLines.Name = "CHKDailyGridLines"
        Me.CHKDailyGridLines.Size = New System.Drawing.Size(58, 22)
        Me.CHKDailyGridLines.TabIndex = 991
        Me.CHKDailyGridLines.Text = "Daily"
        Me.CHKDailyGridLines.UseVisualStyleBackColor = True
        '
        'GridLinesHeading
        '
        Me.GridLinesHeading.AutoSize = True
        Me.GridLinesHeading.BackColor = System.Drawing.Color.Transparent
        Me.GridLinesHeading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GridLinesHeading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GridLinesHeading.Location = New System.Drawing.Point(3, -2)
        Me.GridLinesHeading.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GridLinesHeading.Name = "GridLinesHeading"
        Me.GridLinesHeading.Size = New System.Drawing.Size(115, 18)
        Me.GridLinesHeading.TabIndex = 990
        Me.GridLinesHeading.Text = "Vertical grid lines"
        '
        'FormXLSWizardColorTheme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(627, 611)
        Me.Controls.Add(Me.GridLinesPanel)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormXLSWizardColorTheme"
        Me.Text = "Apply a color theme"
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GridLinesPanel.ResumeLayout(False)
        Me.GridLinesPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents BTN_Cancel As Button
    Friend WithEvents BTN_Back As Button
    Friend WithEvents BTN_MakeChart As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel1 As Panel
    Public WithEvents PictureBox1 As PictureBox
    Friend WithEvents GroupBox2 As Panel
    Friend WithEvents CHKLeaveOutGridlines As CheckBox
    Public WithEvents CHKHighlights As CheckBox
    Friend WithEvents CHKToolBoxColors As CheckBox
    Friend WithEvents GroupBox2_Heading As Label
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents CBColorThemeShading As ComboBox
    Friend WithEvents CBcolortheme As ComboBox
    Friend WithEvents GroupBox1_Heading As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GridLinesPanel As Panel
    Friend WithEvents GridLinesHeading As Label
    Friend WithEvents CHKDailyGridLines As CheckBox
    Friend WithEvents CHKWeeklyGridLines As CheckBox
    Friend WithEvents CHKMonthlyGridLines As CheckBox
    Friend WithEvents CHKQuarterlyGridLines As CheckBox
    Friend WithEvents CHKYearlyGridLines As CheckBox
End Class
