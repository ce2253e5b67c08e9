<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardChartTypesBaselineoptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardChartTypesBaselineoptions))
        Me.CHKBaseline1 = New System.Windows.Forms.CheckBox()
        Me.CHKBaseline9 = New System.Windows.Forms.CheckBox()
        Me.CHKBaseline8 = New System.Windows.Forms.CheckBox()
        Me.CHKBaseline7 = New System.Windows.Forms.CheckBox()
        Me.CHKBaseline6 = New System.Windows.Forms.CheckBox()
        Me.CHKBaseline = New System.Windows.Forms.CheckBox()
        Me.CHKBaseline5 = New System.Windows.Forms.CheckBox()
        Me.CHKBaseline2 = New System.Windows.Forms.CheckBox()
        Me.CHKBaseline4 = New System.Windows.Forms.CheckBox()
        Me.CHKBaseline3 = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'CHKBaseline1
        '
        Me.CHKBaseline1.AutoSize = True
        Me.CHKBaseline1.Checked = True
        Me.CHKBaseline1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKBaseline1.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKBaseline1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CHKBaseline1.Location = New System.Drawing.Point(30, 53)
        Me.CHKBaseline1.Name = "CHKBaseline1"
        Me.CHKBaseline1.Size = New System.Drawing.Size(90, 22)
        Me.CHKBaseline1.TabIndex = 2
        Me.CHKBaseline1.Text = "Baseline 1"
        Me.ToolTip1.SetToolTip(Me.CHKBaseline1, "Include baseline 1.")
        Me.CHKBaseline1.UseVisualStyleBackColor = True
        '
        'CHKBaseline9
        '
        Me.CHKBaseline9.AutoSize = True
        Me.CHKBaseline9.Checked = True
        Me.CHKBaseline9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKBaseline9.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKBaseline9.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CHKBaseline9.Location = New System.Drawing.Point(147, 128)
        Me.CHKBaseline9.Name = "CHKBaseline9"
        Me.CHKBaseline9.Size = New System.Drawing.Size(90, 22)
        Me.CHKBaseline9.TabIndex = 9
        Me.CHKBaseline9.Text = "Baseline 9"
        Me.ToolTip1.SetToolTip(Me.CHKBaseline9, "Include baseline 9.")
        Me.CHKBaseline9.UseVisualStyleBackColor = True
        '
        'CHKBaseline8
        '
        Me.CHKBaseline8.AutoSize = True
        Me.CHKBaseline8.Checked = True
        Me.CHKBaseline8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKBaseline8.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKBaseline8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CHKBaseline8.Location = New System.Drawing.Point(147, 103)
        Me.CHKBaseline8.Name = "CHKBaseline8"
        Me.CHKBaseline8.Size = New System.Drawing.Size(90, 22)
        Me.CHKBaseline8.TabIndex = 7
        Me.CHKBaseline8.Text = "Baseline 8"
        Me.ToolTip1.SetToolTip(Me.CHKBaseline8, "Include baseline 8.")
        Me.CHKBaseline8.UseVisualStyleBackColor = True
        '
        'CHKBaseline7
        '
        Me.CHKBaseline7.AutoSize = True
        Me.CHKBaseline7.Checked = True
        Me.CHKBaseline7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKBaseline7.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKBaseline7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CHKBaseline7.Location = New System.Drawing.Point(147, 78)
        Me.CHKBaseline7.Name = "CHKBaseline7"
        Me.CHKBaseline7.Size = New System.Drawing.Size(90, 22)
        Me.CHKBaseline7.TabIndex = 5
        Me.CHKBaseline7.Text = "Baseline 7"
        Me.ToolTip1.SetToolTip(Me.CHKBaseline7, "Include baseline 7.")
        Me.CHKBaseline7.UseVisualStyleBackColor = True
        '
        'CHKBaseline6
        '
        Me.CHKBaseline6.AutoSize = True
        Me.CHKBaseline6.Checked = True
        Me.CHKBaseline6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKBaseline6.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKBaseline6.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CHKBaseline6.Location = New System.Drawing.Point(147, 53)
        Me.CHKBaseline6.Name = "CHKBaseline6"
        Me.CHKBaseline6.Size = New System.Drawing.Size(90, 22)
        Me.CHKBaseline6.TabIndex = 3
        Me.CHKBaseline6.Text = "Baseline 6"
        Me.ToolTip1.SetToolTip(Me.CHKBaseline6, "Include baseline 6.")
        Me.CHKBaseline6.UseVisualStyleBackColor = True
        '
        'CHKBaseline
        '
        Me.CHKBaseline.AutoSize = True
        Me.CHKBaseline.Checked = True
        Me.CHKBaseline.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKBaseline.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKBaseline.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CHKBaseline.Location = New System.Drawing.Point(30, 28)
        Me.CHKBaseline.Name = "CHKBaseline"
        Me.CHKBaseline.Size = New System.Drawing.Size(80, 22)
        Me.CHKBaseline.TabIndex = 0
        Me.CHKBaseline.Text = "Baseline"
        Me.ToolTip1.SetToolTip(Me.CHKBaseline, "Include the main baseline.")
        Me.CHKBaseline.UseVisualStyleBackColor = True
        '
        'CHKBaseline5
        '
        Me.CHKBaseline5.AutoSize = True
        Me.CHKBaseline5.Checked = True
        Me.CHKBaseline5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKBaseline5.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKBaseline5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CHKBaseline5.Location = New System.Drawing.Point(147, 28)
        Me.CHKBaseline5.Name = "CHKBaseline5"
        Me.CHKBaseline5.Size = New System.Drawing.Size(90, 22)
        Me.CHKBaseline5.TabIndex = 1
        Me.CHKBaseline5.Text = "Baseline 5"
        Me.ToolTip1.SetToolTip(Me.CHKBaseline5, "Include baseline 5.")
        Me.CHKBaseline5.UseVisualStyleBackColor = True
        '
        'CHKBaseline2
        '
        Me.CHKBaseline2.AutoSize = True
        Me.CHKBaseline2.Checked = True
        Me.CHKBaseline2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKBaseline2.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKBaseline2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CHKBaseline2.Location = New System.Drawing.Point(30, 78)
        Me.CHKBaseline2.Name = "CHKBaseline2"
        Me.CHKBaseline2.Size = New System.Drawing.Size(90, 22)
        Me.CHKBaseline2.TabIndex = 4
        Me.CHKBaseline2.Text = "Baseline 2"
        Me.ToolTip1.SetToolTip(Me.CHKBaseline2, "Include baseline 2.")
        Me.CHKBaseline2.UseVisualStyleBackColor = True
        '
        'CHKBaseline4
        '
        Me.CHKBaseline4.AutoSize = True
        Me.CHKBaseline4.Checked = True
        Me.CHKBaseline4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKBaseline4.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKBaseline4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CHKBaseline4.Location = New System.Drawing.Point(30, 128)
        Me.CHKBaseline4.Name = "CHKBaseline4"
        Me.CHKBaseline4.Size = New System.Drawing.Size(90, 22)
        Me.CHKBaseline4.TabIndex = 8
        Me.CHKBaseline4.Text = "Baseline 4"
        Me.ToolTip1.SetToolTip(Me.CHKBaseline4, "Include baseline 4.")
        Me.CHKBaseline4.UseVisualStyleBackColor = True
        '
        'CHKBaseline3
        '
        Me.CHKBaseline3.AutoSize = True
        Me.CHKBaseline3.Checked = True
        Me.CHKBaseline3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKBaseline3.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKBaseline3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CHKBaseline3.Location = New System.Drawing.Point(30, 103)
        Me.CHKBaseline3.Name = "CHKBaseline3"
        Me.CHKBaseline3.Size = New System.Drawing.Size(90, 22)
        Me.CHKBaseline3.TabIndex = 6
        Me.CHKBaseline3.Text = "Baseline 3"
        Me.ToolTip1.SetToolTip(Me.CHKBaseline3, "Include baseline 3.")
        Me.CHKBaseline3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(83, 168)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 27)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.Button1, "Keep these baseline choices and go back.")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FormWizardChartTypesBaselineoptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(260, 207)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CHKBaseline1)
        Me.Controls.Add(Me.CHKBaseline9)
        Me.Controls.Add(Me.CHKBaseline8)
        Me.Controls.Add(Me.CHKBaseline7)
        Me.Controls.Add(Me.CHKBaseline6)
        Me.Controls.Add(Me.CHKBaseline)
        Me.Controls.Add(Me.CHKBaseline5)
        Me.Controls.Add(Me.CHKBaseline2)
        Me.Controls.Add(Me.CHKBaseline4)
        Me.Controls.Add(Me.CHKBaseline3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizardChartTypesBaselineoptions"
        Me.Text = "Baseline Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CHKBaseline1 As System.Windows.Forms.CheckBox
    Friend WithEvents CHKBaseline9 As System.Windows.Forms.CheckBox
    Friend WithEvents CHKBaseline8 As System.Windows.Forms.CheckBox
    Friend WithEvents CHKBaseline7 As System.Windows.Forms.CheckBox
    Friend WithEvents CHKBaseline6 As System.Windows.Forms.CheckBox
    Friend WithEvents CHKBaseline As System.Windows.Forms.CheckBox
    Friend WithEvents CHKBaseline5 As System.Windows.Forms.CheckBox
    Friend WithEvents CHKBaseline2 As System.Windows.Forms.CheckBox
    Friend WithEvents CHKBaseline4 As System.Windows.Forms.CheckBox
    Friend WithEvents CHKBaseline3 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
