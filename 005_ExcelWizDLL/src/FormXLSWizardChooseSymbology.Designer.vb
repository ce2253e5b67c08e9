<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSWizardChooseSymbology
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSWizardChooseSymbology))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.TXTChartDescription = New System.Windows.Forms.TextBox()
        Me.CurrentTemplate = New System.Windows.Forms.Label()
        Me.CurrentTemplateLabel = New System.Windows.Forms.Label()
        Me.BTN_CustomizeSymbology = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Updownsymbologyset = New System.Windows.Forms.NumericUpDown()
        Me.CB_Symbology = New System.Windows.Forms.ComboBox()
        Me.UsedSymbologyLabel = New System.Windows.Forms.Label()
        Me.LBL_Icon = New System.Windows.Forms.Label()
        Me.CB_Icon = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BTN_Back = New System.Windows.Forms.Button()
        Me.BTN_MakeChart = New System.Windows.Forms.Button()
        Me.BTN_Next = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel1.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Updownsymbologyset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Label2.Size = New System.Drawing.Size(208, 30)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Choose symbology"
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
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.TXTChartDescription)
        Me.GroupBox1.Controls.Add(Me.CurrentTemplate)
        Me.GroupBox1.Controls.Add(Me.CurrentTemplateLabel)
        Me.GroupBox1.Controls.Add(Me.BTN_CustomizeSymbology)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Updownsymbologyset)
        Me.GroupBox1.Controls.Add(Me.CB_Symbology)
        Me.GroupBox1.Controls.Add(Me.UsedSymbologyLabel)
        Me.GroupBox1.Controls.Add(Me.LBL_Icon)
        Me.GroupBox1.Controls.Add(Me.CB_Icon)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.GroupBox1.Location = New System.Drawing.Point(28, 347)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(587, 202)
        Me.GroupBox1.TabIndex = 2
        '
        'TXTChartDescription
        '
        Me.TXTChartDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.TXTChartDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TXTChartDescription.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.TXTChartDescription.Location = New System.Drawing.Point(200, 104)
        Me.TXTChartDescription.Multiline = True
        Me.TXTChartDescription.Name = "TXTChartDescription"
        Me.TXTChartDescription.ReadOnly = True
        Me.TXTChartDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXTChartDescription.Size = New System.Drawing.Size(368, 86)
        Me.TXTChartDescription.TabIndex = 23
        Me.TXTChartDescription.TabStop = False
        Me.TXTChartDescription.Text = "Pick a chart type to see what it shows."
        Me.ToolTip1.SetToolTip(Me.TXTChartDescription, "What the chart type selected above produces.")
        '
        'CurrentTemplate
        '
        Me.CurrentTemplate.AutoSize = True
        Me.CurrentTemplate.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CurrentTemplate.Location = New System.Drawing.Point(136, 75)
        Me.CurrentTemplate.Name = "CurrentTemplate"
        Me.CurrentTemplate.Size = New System.Drawing.Size(0, 15)
        Me.CurrentTemplate.TabIndex = 6
        '
        'CurrentTemplateLabel
        '
        Me.CurrentTemplateLabel.AutoSize = True
        Me.CurrentTemplateLabel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.CurrentTemplateLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CurrentTemplateLabel.Location = New System.Drawing.Point(15, 76)
        Me.CurrentTemplateLabel.Name = "CurrentTemplateLabel"
        Me.CurrentTemplateLabel.Size = New System.Drawing.Size(115, 18)
        Me.CurrentTemplateLabel.TabIndex = 5
        Me.CurrentTemplateLabel.Text = "Current template"
        '
        'BTN_CustomizeSymbology
        '
        Me.BTN_CustomizeSymbology.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_CustomizeSymbology.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_CustomizeSymbology.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTN_CustomizeSymbology.ForeColor = System.Drawing.Color.Black
        Me.BTN_CustomizeSymbology.Location = New System.Drawing.Point(378, 20)
        Me.BTN_CustomizeSymbology.Name = "BTN_CustomizeSymbology"
        Me.BTN_CustomizeSymbology.Size = New System.Drawing.Size(170, 25)
        Me.BTN_CustomizeSymbology.TabIndex = 2
        Me.BTN_CustomizeSymbology.Text = "Customize symbology..."
        Me.ToolTip1.SetToolTip(Me.BTN_CustomizeSymbology, "Define your own symbols, bars and dates instead of using a standard symbology.")
        Me.BTN_CustomizeSymbology.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(439, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "symbology set"
        '
        'Updownsymbologyset
        '
        Me.Updownsymbologyset.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Updownsymbologyset.Location = New System.Drawing.Point(378, 23)
        Me.Updownsymbologyset.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.Updownsymbologyset.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Updownsymbologyset.Name = "Updownsymbologyset"
        Me.Updownsymbologyset.Size = New System.Drawing.Size(55, 23)
        Me.Updownsymbologyset.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Updownsymbologyset, "Pick a different set of symbols and colors for the symbology chosen above.")
        Me.Updownsymbologyset.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CB_Symbology
        '
        Me.CB_Symbology.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Symbology.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CB_Symbology.FormattingEnabled = True
        Me.CB_Symbology.Items.AddRange(New Object() {"Gantt bars - Current", "Gantt bars - Current and Baseline", "Gantt bars - Custom Symbology", "Milestones - Finish and Baseline", "Milestones - Finish Dates Rolled Up", "Milestones - Finish Dates Scattered", "Summary - Presentation Timeline"})
        Me.CB_Symbology.Location = New System.Drawing.Point(142, 20)
        Me.CB_Symbology.Name = "CB_Symbology"
        Me.CB_Symbology.Size = New System.Drawing.Size(216, 23)
        Me.CB_Symbology.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CB_Symbology, "How each task is drawn: bars, milestones, with or without a baseline.")
        '
        'UsedSymbologyLabel
        '
        Me.UsedSymbologyLabel.AutoSize = True
        Me.UsedSymbologyLabel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.UsedSymbologyLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.UsedSymbologyLabel.Location = New System.Drawing.Point(12, 23)
        Me.UsedSymbologyLabel.Name = "UsedSymbologyLabel"
        Me.UsedSymbologyLabel.Size = New System.Drawing.Size(124, 18)
        Me.UsedSymbologyLabel.TabIndex = 0
        Me.UsedSymbologyLabel.Text = "Choose symbology"
        '
        'LBL_Icon
        '
        Me.LBL_Icon.AutoSize = True
        Me.LBL_Icon.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_Icon.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LBL_Icon.Location = New System.Drawing.Point(15, 106)
        Me.LBL_Icon.Name = "LBL_Icon"
        Me.LBL_Icon.Size = New System.Drawing.Size(83, 18)
        Me.LBL_Icon.TabIndex = 7
        Me.LBL_Icon.Text = "Icon column"
        Me.LBL_Icon.Visible = False
        '
        'CB_Icon
        '
        Me.CB_Icon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Icon.FormattingEnabled = True
        Me.CB_Icon.Location = New System.Drawing.Point(15, 132)
        Me.CB_Icon.Name = "CB_Icon"
        Me.CB_Icon.Size = New System.Drawing.Size(124, 23)
        Me.CB_Icon.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.CB_Icon, "A column of characters drawn as each task's symbol, in the template's symbol mark" &
        " font. One toolbox symbol per distinct value. (none) turns it off. The same pick" &
        " as on the Map fields form.")
        Me.CB_Icon.Visible = False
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
        Me.Label3.TabIndex = 0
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
        Me.BTN_Back.TabIndex = 1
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
        Me.BTN_MakeChart.TabIndex = 3
        Me.BTN_MakeChart.Text = "make chart"
        Me.ToolTip1.SetToolTip(Me.BTN_MakeChart, "Build the chart now, using the settings on this page.")
        Me.BTN_MakeChart.UseVisualStyleBackColor = False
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
        Me.BTN_Cancel.TabIndex = 2
        Me.BTN_Cancel.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.BTN_Cancel, "Close the wizard without building a chart.")
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Silver
        Me.GroupBox2.Location = New System.Drawing.Point(12, 340)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(604, 1)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        '
        'FormXLSWizardChooseSymbology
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
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSWizardChooseSymbology"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Updownsymbologyset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Picture1 As PictureBox
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents UsedSymbologyLabel As Label
    Friend WithEvents CB_Symbology As ComboBox
    Friend WithEvents LBL_Icon As Label
    Friend WithEvents CB_Icon As ComboBox
    Friend WithEvents Updownsymbologyset As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents BTN_CustomizeSymbology As Button
    Friend WithEvents CurrentTemplateLabel As Label
    Friend WithEvents CurrentTemplate As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents BTN_Back As Button
    Friend WithEvents BTN_MakeChart As Button
    Friend WithEvents BTN_Next As Button
    Friend WithEvents BTN_Cancel As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TXTChartDescription As TextBox
End Class
