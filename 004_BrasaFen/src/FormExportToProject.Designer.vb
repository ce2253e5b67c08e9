<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExportToProject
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormExportToProject))
        Me.SetPercentComplete = New System.Windows.Forms.CheckBox()
        Me.LBL_Placement = New System.Windows.Forms.Label()
        Me.CB_Placement = New System.Windows.Forms.ComboBox()
        Me.CBTagSchedule = New System.Windows.Forms.CheckBox()
        Me.CBProjectNameField = New System.Windows.Forms.ComboBox()
        Me.CBAdjustRowHeight = New System.Windows.Forms.CheckBox()
        Me.CBGenerateMultiple = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WIZCREATESCHEDBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.WIZHELPBUTTON = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.CBMapColumns = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SetPercentComplete
        '
        Me.SetPercentComplete.BackColor = System.Drawing.Color.Transparent
        Me.SetPercentComplete.Cursor = System.Windows.Forms.Cursors.Default
        Me.SetPercentComplete.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetPercentComplete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SetPercentComplete.Location = New System.Drawing.Point(11, 112)
        Me.SetPercentComplete.Name = "SetPercentComplete"
        Me.SetPercentComplete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SetPercentComplete.Size = New System.Drawing.Size(383, 26)
        Me.SetPercentComplete.TabIndex = 1
        Me.SetPercentComplete.Text = "Set % complete in Project"
        Me.ToolTip1.SetToolTip(Me.SetPercentComplete, "Write each task's percent complete into Project.")
        Me.SetPercentComplete.UseVisualStyleBackColor = False
        '
        'LBL_Placement
        '
        Me.LBL_Placement.AutoSize = True
        Me.LBL_Placement.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Placement.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Placement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Placement.Location = New System.Drawing.Point(9, 66)
        Me.LBL_Placement.Name = "LBL_Placement"
        Me.LBL_Placement.Size = New System.Drawing.Size(295, 15)
        Me.LBL_Placement.TabIndex = 0
        Me.LBL_Placement.Text = "How to display the Milestones schedule data in Project"
        '
        'CB_Placement
        '
        Me.CB_Placement.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Placement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Placement.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_Placement.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CB_Placement.Items.AddRange(New Object() {"One Project task per Milestones row", "One task per row, plus a task under it for each milestone", "One task per row, with up to 10 labeled milestone markers on its bar"})
        Me.CB_Placement.Location = New System.Drawing.Point(11, 84)
        Me.CB_Placement.Name = "CB_Placement"
        Me.CB_Placement.Size = New System.Drawing.Size(389, 23)
        Me.CB_Placement.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CB_Placement, "A row can become one task (its bar from the first symbol to the last), a task wit" &
        "h a task under it per milestone, or one task carrying up to ten labeled milestone" &
        " markers on its bar.")
        '
        'CBTagSchedule
        '
        Me.CBTagSchedule.BackColor = System.Drawing.Color.Transparent
        Me.CBTagSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBTagSchedule.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBTagSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CBTagSchedule.Location = New System.Drawing.Point(11, 144)
        Me.CBTagSchedule.Name = "CBTagSchedule"
        Me.CBTagSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBTagSchedule.Size = New System.Drawing.Size(211, 25)
        Me.CBTagSchedule.TabIndex = 2
        Me.CBTagSchedule.Text = "Tag this schedule for later refresh"
        Me.ToolTip1.SetToolTip(Me.CBTagSchedule, "Tag this schedule so it can be refreshed from Project later.")
        Me.CBTagSchedule.UseVisualStyleBackColor = False
        '
        'CBProjectNameField
        '
        Me.CBProjectNameField.BackColor = System.Drawing.SystemColors.Window
        Me.CBProjectNameField.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBProjectNameField.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBProjectNameField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBProjectNameField.Location = New System.Drawing.Point(11, 32)
        Me.CBProjectNameField.Name = "CBProjectNameField"
        Me.CBProjectNameField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBProjectNameField.Size = New System.Drawing.Size(389, 22)
        Me.CBProjectNameField.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.CBProjectNameField, "The Milestones column holding the name to give each Project schedule.")
        '
        'CBAdjustRowHeight
        '
        Me.CBAdjustRowHeight.BackColor = System.Drawing.Color.Transparent
        Me.CBAdjustRowHeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBAdjustRowHeight.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBAdjustRowHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CBAdjustRowHeight.Location = New System.Drawing.Point(11, 175)
        Me.CBAdjustRowHeight.Name = "CBAdjustRowHeight"
        Me.CBAdjustRowHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBAdjustRowHeight.Size = New System.Drawing.Size(383, 26)
        Me.CBAdjustRowHeight.TabIndex = 3
        Me.CBAdjustRowHeight.Text = "Adjust row height in Project as needed."
        Me.ToolTip1.SetToolTip(Me.CBAdjustRowHeight, "Let Milestones change row heights in Project so the schedule fits.")
        Me.CBAdjustRowHeight.UseVisualStyleBackColor = False
        '
        'CBGenerateMultiple
        '
        Me.CBGenerateMultiple.BackColor = System.Drawing.Color.Transparent
        Me.CBGenerateMultiple.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBGenerateMultiple.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBGenerateMultiple.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CBGenerateMultiple.Location = New System.Drawing.Point(11, 232)
        Me.CBGenerateMultiple.Name = "CBGenerateMultiple"
        Me.CBGenerateMultiple.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBGenerateMultiple.Size = New System.Drawing.Size(473, 19)
        Me.CBGenerateMultiple.TabIndex = 4
        Me.CBGenerateMultiple.Text = "This is a Milestones master schedule.  Generate multiple Project schedules."
        Me.ToolTip1.SetToolTip(Me.CBGenerateMultiple, "Treat this as a master schedule and create one Project file per sub-schedule.")
        Me.CBGenerateMultiple.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(411, 22)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Map this Milestones column to the Microsoft Project Name field:"
        '
        'WIZCREATESCHEDBUTTON
        '
        Me.WIZCREATESCHEDBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCREATESCHEDBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCREATESCHEDBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCREATESCHEDBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCREATESCHEDBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCREATESCHEDBUTTON.Location = New System.Drawing.Point(403, 5)
        Me.WIZCREATESCHEDBUTTON.Name = "WIZCREATESCHEDBUTTON"
        Me.WIZCREATESCHEDBUTTON.Size = New System.Drawing.Size(118, 29)
        Me.WIZCREATESCHEDBUTTON.TabIndex = 6
        Me.WIZCREATESCHEDBUTTON.Text = "create schedule"
        Me.ToolTip1.SetToolTip(Me.WIZCREATESCHEDBUTTON, "Create the Microsoft Project schedule now.")
        Me.WIZCREATESCHEDBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(212, 5)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(118, 29)
        Me.WIZCANCELBUTTON.TabIndex = 5
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close without creating a Project schedule.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'WIZHELPBUTTON
        '
        Me.WIZHELPBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZHELPBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZHELPBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZHELPBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZHELPBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZHELPBUTTON.Location = New System.Drawing.Point(21, 5)
        Me.WIZHELPBUTTON.Name = "WIZHELPBUTTON"
        Me.WIZHELPBUTTON.Size = New System.Drawing.Size(118, 29)
        Me.WIZHELPBUTTON.TabIndex = 4
        Me.WIZHELPBUTTON.Text = "help"
        Me.ToolTip1.SetToolTip(Me.WIZHELPBUTTON, "Get help for this screen.")
        Me.WIZHELPBUTTON.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CBMapColumns)
        Me.GroupBox1.Controls.Add(Me.SetPercentComplete)
        Me.GroupBox1.Controls.Add(Me.LBL_Placement)
        Me.GroupBox1.Controls.Add(Me.CB_Placement)
        Me.GroupBox1.Controls.Add(Me.CBTagSchedule)
        Me.GroupBox1.Controls.Add(Me.CBProjectNameField)
        Me.GroupBox1.Controls.Add(Me.CBAdjustRowHeight)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CBGenerateMultiple)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(490, 259)
        Me.GroupBox1.TabIndex = 3
        '
        'CBMapColumns
        '
        Me.CBMapColumns.BackColor = System.Drawing.Color.Transparent
        Me.CBMapColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBMapColumns.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBMapColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CBMapColumns.Location = New System.Drawing.Point(11, 207)
        Me.CBMapColumns.Name = "CBMapColumns"
        Me.CBMapColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBMapColumns.Size = New System.Drawing.Size(473, 19)
        Me.CBMapColumns.TabIndex = 5
        Me.CBMapColumns.Text = "Map Milestones columns to fields in Project"
        Me.ToolTip1.SetToolTip(Me.CBMapColumns, resources.GetString("CBMapColumns.ToolTip"))
        Me.CBMapColumns.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(544, 37)
        Me.Panel1.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(9, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(378, 30)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Create Microsoft Project Schedule  "
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZHELPBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCREATESCHEDBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 339)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(544, 37)
        Me.Panel2.TabIndex = 8
        '
        'FormExportToProject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(544, 376)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormExportToProject"
        Me.Text = "  "
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents SetPercentComplete As System.Windows.Forms.CheckBox
    Public WithEvents LBL_Placement As System.Windows.Forms.Label
    Public WithEvents CB_Placement As System.Windows.Forms.ComboBox
    Public WithEvents CBTagSchedule As System.Windows.Forms.CheckBox
    Public WithEvents CBProjectNameField As System.Windows.Forms.ComboBox
    Public WithEvents CBAdjustRowHeight As System.Windows.Forms.CheckBox
    Public WithEvents CBGenerateMultiple As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WIZCREATESCHEDBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZHELPBUTTON As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
    Public WithEvents CBMapColumns As CheckBox
End Class
