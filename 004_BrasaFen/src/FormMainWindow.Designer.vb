<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormMainWindow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.Panel()
        Me.BTNBuiltin = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BTN_Wizard = New System.Windows.Forms.Button()
        Me.TXT_Wizard = New System.Windows.Forms.Label()
        Me.BTN_Swim = New System.Windows.Forms.Button()
        Me.TXT_Swim = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.TagWithLabel = New System.Windows.Forms.Label()
        Me.CBTagWith = New System.Windows.Forms.ComboBox()
        Me.FlagLabel = New System.Windows.Forms.Label()
        Me.CBFlagged = New System.Windows.Forms.ComboBox()
        Me.WIZBUTTONRELOAD = New System.Windows.Forms.Button()
        Me.BTNP6Filter = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTNBuiltin
        '
        Me.BTNBuiltin.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNBuiltin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BTNBuiltin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNBuiltin.Location = New System.Drawing.Point(35, 6)
        Me.BTNBuiltin.Name = "BTNBuiltin"
        Me.BTNBuiltin.Size = New System.Drawing.Size(84, 72)
        Me.BTNBuiltin.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.BTNBuiltin, "Start from one of the built-in chart types and adjust it.")
        Me.BTNBuiltin.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(125, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(139, 21)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Built-in template"
        '
        'BTN_Wizard
        '
        Me.BTN_Wizard.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Wizard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BTN_Wizard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Wizard.Location = New System.Drawing.Point(264, 6)
        Me.BTN_Wizard.Name = "BTN_Wizard"
        Me.BTN_Wizard.Size = New System.Drawing.Size(84, 72)
        Me.BTN_Wizard.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.BTN_Wizard, "Build a chart step by step, choosing symbology, columns and text as you go.")
        Me.BTN_Wizard.UseVisualStyleBackColor = False
        '
        'TXT_Wizard
        '
        Me.TXT_Wizard.AutoSize = True
        Me.TXT_Wizard.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TXT_Wizard.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.TXT_Wizard.Location = New System.Drawing.Point(354, 32)
        Me.TXT_Wizard.Name = "TXT_Wizard"
        Me.TXT_Wizard.Size = New System.Drawing.Size(64, 21)
        Me.TXT_Wizard.TabIndex = 5
        Me.TXT_Wizard.Text = "Wizard"
        '
        'BTN_Swim
        '
        Me.BTN_Swim.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Swim.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BTN_Swim.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Swim.Location = New System.Drawing.Point(470, 6)
        Me.BTN_Swim.Name = "BTN_Swim"
        Me.BTN_Swim.Size = New System.Drawing.Size(84, 72)
        Me.BTN_Swim.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.BTN_Swim, "Build a swim lane chart, with one lane per code.")
        Me.BTN_Swim.UseVisualStyleBackColor = False
        '
        'TXT_Swim
        '
        Me.TXT_Swim.AutoSize = True
        Me.TXT_Swim.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TXT_Swim.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.TXT_Swim.Location = New System.Drawing.Point(560, 32)
        Me.TXT_Swim.Name = "TXT_Swim"
        Me.TXT_Swim.Size = New System.Drawing.Size(89, 21)
        Me.TXT_Swim.TabIndex = 3
        Me.TXT_Swim.Text = "Swimlane "
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.BTNBuiltin)
        Me.GroupBox4.Controls.Add(Me.TXT_Swim)
        Me.GroupBox4.Controls.Add(Me.BTN_Wizard)
        Me.GroupBox4.Controls.Add(Me.TXT_Wizard)
        Me.GroupBox4.Controls.Add(Me.BTN_Swim)
        Me.GroupBox4.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 100)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(657, 92)
        Me.GroupBox4.TabIndex = 1
        '
        'TagWithLabel
        '
        Me.TagWithLabel.AutoSize = True
        Me.TagWithLabel.Location = New System.Drawing.Point(8, 14)
        Me.TagWithLabel.Name = "TagWithLabel"
        Me.TagWithLabel.Size = New System.Drawing.Size(170, 15)
        Me.TagWithLabel.TabIndex = 0
        Me.TagWithLabel.Text = "Tag with ID for future updates"
        '
        'CBTagWith
        '
        Me.CBTagWith.FormattingEnabled = True
        Me.CBTagWith.Location = New System.Drawing.Point(200, 10)
        Me.CBTagWith.Name = "CBTagWith"
        Me.CBTagWith.Size = New System.Drawing.Size(220, 23)
        Me.CBTagWith.TabIndex = 1
        '
        'FlagLabel
        '
        Me.FlagLabel.AutoSize = True
        Me.FlagLabel.Location = New System.Drawing.Point(8, 48)
        Me.FlagLabel.Name = "FlagLabel"
        Me.FlagLabel.Size = New System.Drawing.Size(125, 15)
        Me.FlagLabel.TabIndex = 2
        Me.FlagLabel.Text = "Tasks with this flag:"
        '
        'CBFlagged
        '
        Me.CBFlagged.FormattingEnabled = True
        Me.CBFlagged.Location = New System.Drawing.Point(200, 44)
        Me.CBFlagged.Name = "CBFlagged"
        Me.CBFlagged.Size = New System.Drawing.Size(220, 23)
        Me.CBFlagged.TabIndex = 3
        '
        'WIZBUTTONRELOAD
        '
        Me.WIZBUTTONRELOAD.Location = New System.Drawing.Point(440, 9)
        Me.WIZBUTTONRELOAD.Name = "WIZBUTTONRELOAD"
        Me.WIZBUTTONRELOAD.Size = New System.Drawing.Size(200, 26)
        Me.WIZBUTTONRELOAD.TabIndex = 4
        Me.WIZBUTTONRELOAD.Text = "Reload enterprise fields"
        Me.WIZBUTTONRELOAD.UseVisualStyleBackColor = True
        Me.WIZBUTTONRELOAD.Visible = False
        '
        'BTNP6Filter
        '
        Me.BTNP6Filter.Location = New System.Drawing.Point(440, 43)
        Me.BTNP6Filter.Name = "BTNP6Filter"
        Me.BTNP6Filter.Size = New System.Drawing.Size(200, 26)
        Me.BTNP6Filter.TabIndex = 5
        Me.BTNP6Filter.Text = "Filter P6 activities"
        Me.BTNP6Filter.UseVisualStyleBackColor = True
        Me.BTNP6Filter.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TagWithLabel)
        Me.GroupBox1.Controls.Add(Me.CBTagWith)
        Me.GroupBox1.Controls.Add(Me.FlagLabel)
        Me.GroupBox1.Controls.Add(Me.CBFlagged)
        Me.GroupBox1.Controls.Add(Me.WIZBUTTONRELOAD)
        Me.GroupBox1.Controls.Add(Me.BTNP6Filter)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(657, 80)
        Me.GroupBox1.TabIndex = 0
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(310, 1)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 0
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close without building a chart.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 200)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(681, 37)
        Me.Panel2.TabIndex = 2
        '
        'FormMainWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(685, 239)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMainWindow"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox4 As System.Windows.Forms.Panel
    Friend WithEvents BTNBuiltin As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BTN_Wizard As System.Windows.Forms.Button
    Friend WithEvents TXT_Wizard As System.Windows.Forms.Label
    Friend WithEvents BTN_Swim As System.Windows.Forms.Button
    Friend WithEvents TXT_Swim As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents TagWithLabel As System.Windows.Forms.Label
    Friend WithEvents CBTagWith As System.Windows.Forms.ComboBox
    Friend WithEvents FlagLabel As System.Windows.Forms.Label
    Friend WithEvents CBFlagged As System.Windows.Forms.ComboBox
    Friend WithEvents WIZBUTTONRELOAD As System.Windows.Forms.Button
    Friend WithEvents BTNP6Filter As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
End Class
