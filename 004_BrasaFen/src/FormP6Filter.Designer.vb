<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormP6Filter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormP6Filter))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.WIZOKBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CB_Field = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CLB_Values = New System.Windows.Forms.CheckedListBox()
        Me.BTN_Add = New System.Windows.Forms.Button()
        Me.BTN_CheckAll = New System.Windows.Forms.Button()
        Me.BTN_UncheckAll = New System.Windows.Forms.Button()
        Me.GroupBox1_Heading = New System.Windows.Forms.Label()
        Me.GroupBox1_Rule = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.LBConditions = New System.Windows.Forms.ListBox()
        Me.BTN_Remove = New System.Windows.Forms.Button()
        Me.BTN_ClearAll = New System.Windows.Forms.Button()
        Me.GroupBox2_Heading = New System.Windows.Forms.Label()
        Me.GroupBox2_Rule = New System.Windows.Forms.Panel()
        Me.LBLMatchCount = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(654, 40)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(145, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Filter P6 activities"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZOKBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 466)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(654, 40)
        Me.Panel2.TabIndex = 4
        '
        'WIZOKBUTTON
        '
        Me.WIZOKBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZOKBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZOKBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZOKBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZOKBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZOKBUTTON.Location = New System.Drawing.Point(8, 5)
        Me.WIZOKBUTTON.Name = "WIZOKBUTTON"
        Me.WIZOKBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZOKBUTTON.TabIndex = 0
        Me.WIZOKBUTTON.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZOKBUTTON, "Keep these conditions and use them for the next chart built from this file.")
        Me.WIZOKBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(557, 5)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 1
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close without changing the saved conditions.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CB_Field)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CLB_Values)
        Me.GroupBox1.Controls.Add(Me.BTN_Add)
        Me.GroupBox1.Controls.Add(Me.BTN_CheckAll)
        Me.GroupBox1.Controls.Add(Me.BTN_UncheckAll)
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Heading)
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Rule)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(630, 236)
        Me.GroupBox1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Field:"
        '
        'CB_Field
        '
        Me.CB_Field.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Field.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Field.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CB_Field.FormattingEnabled = True
        Me.CB_Field.Location = New System.Drawing.Point(72, 26)
        Me.CB_Field.Name = "CB_Field"
        Me.CB_Field.Size = New System.Drawing.Size(260, 23)
        Me.CB_Field.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CB_Field, "The activity field to test. Activity codes and user-defined fields appear here b" &
        "y their own names, alongside Status, Activity Type and WBS.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Values:"
        '
        'CLB_Values
        '
        Me.CLB_Values.CheckOnClick = True
        Me.CLB_Values.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CLB_Values.FormattingEnabled = True
        Me.CLB_Values.Location = New System.Drawing.Point(72, 60)
        Me.CLB_Values.Name = "CLB_Values"
        Me.CLB_Values.Size = New System.Drawing.Size(260, 166)
        Me.CLB_Values.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CLB_Values, "Tick the values to keep. An activity is kept when it has any one of them.")
        '
        'BTN_Add
        '
        Me.BTN_Add.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Add.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTN_Add.Location = New System.Drawing.Point(356, 60)
        Me.BTN_Add.Name = "BTN_Add"
        Me.BTN_Add.Size = New System.Drawing.Size(140, 28)
        Me.BTN_Add.TabIndex = 4
        Me.BTN_Add.Text = "Add condition"
        Me.ToolTip1.SetToolTip(Me.BTN_Add, "Add the ticked values as a condition. One condition per field: adding a second fo" &
        "r the same field replaces the first.")
        Me.BTN_Add.UseVisualStyleBackColor = False
        '
        'BTN_CheckAll
        '
        Me.BTN_CheckAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_CheckAll.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTN_CheckAll.Location = New System.Drawing.Point(356, 96)
        Me.BTN_CheckAll.Name = "BTN_CheckAll"
        Me.BTN_CheckAll.Size = New System.Drawing.Size(140, 28)
        Me.BTN_CheckAll.TabIndex = 5
        Me.BTN_CheckAll.Text = "Check all"
        Me.ToolTip1.SetToolTip(Me.BTN_CheckAll, "Tick every value in the list.")
        Me.BTN_CheckAll.UseVisualStyleBackColor = False
        '
        'BTN_UncheckAll
        '
        Me.BTN_UncheckAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_UncheckAll.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTN_UncheckAll.Location = New System.Drawing.Point(356, 132)
        Me.BTN_UncheckAll.Name = "BTN_UncheckAll"
        Me.BTN_UncheckAll.Size = New System.Drawing.Size(140, 28)
        Me.BTN_UncheckAll.TabIndex = 6
        Me.BTN_UncheckAll.Text = "Uncheck all"
        Me.ToolTip1.SetToolTip(Me.BTN_UncheckAll, "Clear every tick in the list.")
        Me.BTN_UncheckAll.UseVisualStyleBackColor = False
        '
        'GroupBox1_Heading
        '
        Me.GroupBox1_Heading.AutoSize = True
        Me.GroupBox1_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1_Heading.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox1_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox1_Heading.Name = "GroupBox1_Heading"
        Me.GroupBox1_Heading.Size = New System.Drawing.Size(93, 15)
        Me.GroupBox1_Heading.TabIndex = 990
        Me.GroupBox1_Heading.Text = "Add a condition"
        '
        'GroupBox1_Rule
        '
        Me.GroupBox1_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox1_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GroupBox1_Rule.Name = "GroupBox1_Rule"
        Me.GroupBox1_Rule.Size = New System.Drawing.Size(622, 1)
        Me.GroupBox1_Rule.TabIndex = 991
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.LBConditions)
        Me.GroupBox2.Controls.Add(Me.BTN_Remove)
        Me.GroupBox2.Controls.Add(Me.BTN_ClearAll)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Heading)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Rule)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 296)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(630, 136)
        Me.GroupBox2.TabIndex = 2
        '
        'LBConditions
        '
        Me.LBConditions.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LBConditions.FormattingEnabled = True
        Me.LBConditions.ItemHeight = 15
        Me.LBConditions.Location = New System.Drawing.Point(14, 24)
        Me.LBConditions.Name = "LBConditions"
        Me.LBConditions.Size = New System.Drawing.Size(462, 94)
        Me.LBConditions.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.LBConditions, "The conditions this chart is built with. An activity has to match all of them.")
        '
        'BTN_Remove
        '
        Me.BTN_Remove.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Remove.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTN_Remove.Location = New System.Drawing.Point(496, 24)
        Me.BTN_Remove.Name = "BTN_Remove"
        Me.BTN_Remove.Size = New System.Drawing.Size(118, 28)
        Me.BTN_Remove.TabIndex = 1
        Me.BTN_Remove.Text = "Remove"
        Me.ToolTip1.SetToolTip(Me.BTN_Remove, "Remove the selected condition.")
        Me.BTN_Remove.UseVisualStyleBackColor = False
        '
        'BTN_ClearAll
        '
        Me.BTN_ClearAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_ClearAll.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTN_ClearAll.Location = New System.Drawing.Point(496, 60)
        Me.BTN_ClearAll.Name = "BTN_ClearAll"
        Me.BTN_ClearAll.Size = New System.Drawing.Size(118, 28)
        Me.BTN_ClearAll.TabIndex = 2
        Me.BTN_ClearAll.Text = "Clear all"
        Me.ToolTip1.SetToolTip(Me.BTN_ClearAll, "Remove every condition, so the whole schedule is imported.")
        Me.BTN_ClearAll.UseVisualStyleBackColor = False
        '
        'GroupBox2_Heading
        '
        Me.GroupBox2_Heading.AutoSize = True
        Me.GroupBox2_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2_Heading.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox2_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox2_Heading.Name = "GroupBox2_Heading"
        Me.GroupBox2_Heading.Size = New System.Drawing.Size(304, 15)
        Me.GroupBox2_Heading.TabIndex = 990
        Me.GroupBox2_Heading.Text = "Conditions applied (an activity must match every one)"
        '
        'GroupBox2_Rule
        '
        Me.GroupBox2_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox2_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GroupBox2_Rule.Name = "GroupBox2_Rule"
        Me.GroupBox2_Rule.Size = New System.Drawing.Size(622, 1)
        Me.GroupBox2_Rule.TabIndex = 991
        '
        'LBLMatchCount
        '
        Me.LBLMatchCount.AutoSize = True
        Me.LBLMatchCount.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBLMatchCount.Location = New System.Drawing.Point(14, 440)
        Me.LBLMatchCount.Name = "LBLMatchCount"
        Me.LBLMatchCount.Size = New System.Drawing.Size(0, 17)
        Me.LBLMatchCount.TabIndex = 3
        '
        'FormP6Filter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(654, 506)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.LBLMatchCount)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormP6Filter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Filter P6 activities"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents WIZOKBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents GroupBox1_Heading As Label
    Friend WithEvents GroupBox1_Rule As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents CB_Field As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents CLB_Values As CheckedListBox
    Friend WithEvents BTN_Add As Button
    Friend WithEvents BTN_CheckAll As Button
    Friend WithEvents BTN_UncheckAll As Button
    Friend WithEvents GroupBox2 As Panel
    Friend WithEvents GroupBox2_Heading As Label
    Friend WithEvents GroupBox2_Rule As Panel
    Friend WithEvents LBConditions As ListBox
    Friend WithEvents BTN_Remove As Button
    Friend WithEvents BTN_ClearAll As Button
    Friend WithEvents LBLMatchCount As Label
    Friend WithEvents ToolTip1 As ToolTip
End Class
