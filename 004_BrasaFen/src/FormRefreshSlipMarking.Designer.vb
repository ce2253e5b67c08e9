<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRefreshSlipMarking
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRefreshSlipMarking))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GRPTasks_Heading = New System.Windows.Forms.Label()
        Me.GRPTasks_Rule = New System.Windows.Forms.Panel()
        Me.GRPSlips = New System.Windows.Forms.Panel()
        Me.PictureColorPicker = New System.Windows.Forms.PictureBox()
        Me.CBNewSymbol = New System.Windows.Forms.ComboBox()
        Me.CBAnchorSymbol = New System.Windows.Forms.ComboBox()
        Me.CBAnchorConnector = New System.Windows.Forms.ComboBox()
        Me.RBDateChangeAndReport = New System.Windows.Forms.RadioButton()
        Me.RBMakeBaselineWithSlip = New System.Windows.Forms.RadioButton()
        Me.RBAnchorAndAddConnector = New System.Windows.Forms.RadioButton()
        Me.CBDateField = New System.Windows.Forms.ComboBox()
        Me.RBRestyle = New System.Windows.Forms.RadioButton()
        Me.CHKHighlight = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GRPSlips.SuspendLayout()
        CType(Me.PictureColorPicker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(-1, 347)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(433, 30)
        Me.Panel2.TabIndex = 9
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(365, 4)
        Me.WIZFINISHBUTTON.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(66, 24)
        Me.WIZFINISHBUTTON.TabIndex = 1
        Me.WIZFINISHBUTTON.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Append the tasks to the schedule.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(6, 4)
        Me.WIZCANCELBUTTON.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(66, 24)
        Me.WIZCANCELBUTTON.TabIndex = 0
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(7, 4)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(169, 21)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Slip marking options"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Location = New System.Drawing.Point(-1, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(431, 30)
        Me.Panel1.TabIndex = 5
        '
        'GRPTasks_Heading
        '
        Me.GRPTasks_Heading.AutoSize = True
        Me.GRPTasks_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GRPTasks_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GRPTasks_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GRPTasks_Heading.Location = New System.Drawing.Point(1, 30)
        Me.GRPTasks_Heading.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.GRPTasks_Heading.Name = "GRPTasks_Heading"
        Me.GRPTasks_Heading.Size = New System.Drawing.Size(280, 18)
        Me.GRPTasks_Heading.TabIndex = 990
        Me.GRPTasks_Heading.Text = "When a symbol with this date field changes:"
        '
        'GRPTasks_Rule
        '
        Me.GRPTasks_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GRPTasks_Rule.Location = New System.Drawing.Point(3, 16)
        Me.GRPTasks_Rule.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GRPTasks_Rule.Name = "GRPTasks_Rule"
        Me.GRPTasks_Rule.Size = New System.Drawing.Size(352, 1)
        Me.GRPTasks_Rule.TabIndex = 991
        '
        'GRPSlips
        '
        Me.GRPSlips.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GRPSlips.BackColor = System.Drawing.Color.White
        Me.GRPSlips.Controls.Add(Me.PictureColorPicker)
        Me.GRPSlips.Controls.Add(Me.CBNewSymbol)
        Me.GRPSlips.Controls.Add(Me.CBAnchorSymbol)
        Me.GRPSlips.Controls.Add(Me.CBAnchorConnector)
        Me.GRPSlips.Controls.Add(Me.RBDateChangeAndReport)
        Me.GRPSlips.Controls.Add(Me.RBMakeBaselineWithSlip)
        Me.GRPSlips.Controls.Add(Me.RBAnchorAndAddConnector)
        Me.GRPSlips.Controls.Add(Me.CBDateField)
        Me.GRPSlips.Controls.Add(Me.RBRestyle)
        Me.GRPSlips.Controls.Add(Me.CHKHighlight)
        Me.GRPSlips.Controls.Add(Me.GRPTasks_Heading)
        Me.GRPSlips.Controls.Add(Me.GRPTasks_Rule)
        Me.GRPSlips.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GRPSlips.Location = New System.Drawing.Point(9, 36)
        Me.GRPSlips.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GRPSlips.Name = "GRPSlips"
        Me.GRPSlips.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GRPSlips.Size = New System.Drawing.Size(423, 306)
        Me.GRPSlips.TabIndex = 6
        '
        'PictureColorPicker
        '
        Me.PictureColorPicker.Location = New System.Drawing.Point(327, 120)
        Me.PictureColorPicker.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.PictureColorPicker.Name = "PictureColorPicker"
        Me.PictureColorPicker.Size = New System.Drawing.Size(68, 15)
        Me.PictureColorPicker.TabIndex = 1004
        Me.PictureColorPicker.TabStop = False
        '
        'CBNewSymbol
        '
        Me.CBNewSymbol.FormattingEnabled = True
        Me.CBNewSymbol.Location = New System.Drawing.Point(176, 114)
        Me.CBNewSymbol.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.CBNewSymbol.Name = "CBNewSymbol"
        Me.CBNewSymbol.Size = New System.Drawing.Size(135, 26)
        Me.CBNewSymbol.TabIndex = 1003
        '
        'CBAnchorSymbol
        '
        Me.CBAnchorSymbol.FormattingEnabled = True
        Me.CBAnchorSymbol.Location = New System.Drawing.Point(176, 150)
        Me.CBAnchorSymbol.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.CBAnchorSymbol.Name = "CBAnchorSymbol"
        Me.CBAnchorSymbol.Size = New System.Drawing.Size(135, 26)
        Me.CBAnchorSymbol.TabIndex = 1006
        '
        'CBAnchorConnector
        '
        Me.CBAnchorConnector.FormattingEnabled = True
        Me.CBAnchorConnector.Location = New System.Drawing.Point(327, 150)
        Me.CBAnchorConnector.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.CBAnchorConnector.Name = "CBAnchorConnector"
        Me.CBAnchorConnector.Size = New System.Drawing.Size(85, 26)
        Me.CBAnchorConnector.TabIndex = 1007
        '
        'RBDateChangeAndReport
        '
        Me.RBDateChangeAndReport.AutoSize = True
        Me.RBDateChangeAndReport.Location = New System.Drawing.Point(11, 224)
        Me.RBDateChangeAndReport.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.RBDateChangeAndReport.Name = "RBDateChangeAndReport"
        Me.RBDateChangeAndReport.Size = New System.Drawing.Size(220, 22)
        Me.RBDateChangeAndReport.TabIndex = 1002
        Me.RBDateChangeAndReport.TabStop = True
        Me.RBDateChangeAndReport.Text = "Just change the date and report"
        Me.RBDateChangeAndReport.UseVisualStyleBackColor = True
        '
        'RBMakeBaselineWithSlip
        '
        Me.RBMakeBaselineWithSlip.AutoSize = True
        Me.RBMakeBaselineWithSlip.Location = New System.Drawing.Point(11, 188)
        Me.RBMakeBaselineWithSlip.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.RBMakeBaselineWithSlip.Name = "RBMakeBaselineWithSlip"
        Me.RBMakeBaselineWithSlip.Size = New System.Drawing.Size(172, 22)
        Me.RBMakeBaselineWithSlip.TabIndex = 999
        Me.RBMakeBaselineWithSlip.TabStop = True
        Me.RBMakeBaselineWithSlip.Text = "Make baseline with slip"
        Me.RBMakeBaselineWithSlip.UseVisualStyleBackColor = True
        '
        'RBAnchorAndAddConnector
        '
        Me.RBAnchorAndAddConnector.AutoSize = True
        Me.RBAnchorAndAddConnector.Location = New System.Drawing.Point(11, 152)
        Me.RBAnchorAndAddConnector.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.RBAnchorAndAddConnector.Name = "RBAnchorAndAddConnector"
        Me.RBAnchorAndAddConnector.Size = New System.Drawing.Size(158, 22)
        Me.RBAnchorAndAddConnector.TabIndex = 998
        Me.RBAnchorAndAddConnector.TabStop = True
        Me.RBAnchorAndAddConnector.Text = "Anchor + new symbol"
        Me.RBAnchorAndAddConnector.UseVisualStyleBackColor = True
        '
        'CBDateField
        '
        Me.CBDateField.FormattingEnabled = True
        Me.CBDateField.Location = New System.Drawing.Point(11, 49)
        Me.CBDateField.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.CBDateField.Name = "CBDateField"
        Me.CBDateField.Size = New System.Drawing.Size(189, 26)
        Me.CBDateField.TabIndex = 997
        '
        'RBRestyle
        '
        Me.RBRestyle.AutoSize = True
        Me.RBRestyle.Location = New System.Drawing.Point(11, 116)
        Me.RBRestyle.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.RBRestyle.Name = "RBRestyle"
        Me.RBRestyle.Size = New System.Drawing.Size(72, 22)
        Me.RBRestyle.TabIndex = 995
        Me.RBRestyle.TabStop = True
        Me.RBRestyle.Text = "Restyle"
        Me.RBRestyle.UseVisualStyleBackColor = True
        '
        'CHKHighlight
        '
        Me.CHKHighlight.AutoSize = True
        Me.CHKHighlight.Location = New System.Drawing.Point(11, 80)
        Me.CHKHighlight.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.CHKHighlight.Name = "CHKHighlight"
        Me.CHKHighlight.Size = New System.Drawing.Size(175, 22)
        Me.CHKHighlight.TabIndex = 994
        Me.CHKHighlight.Text = "Highlight changed dates"
        Me.CHKHighlight.UseVisualStyleBackColor = True
        '
        'FormRefreshSlipMarking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 377)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GRPSlips)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "FormRefreshSlipMarking"
        Me.Text = "Slip marking options"
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GRPSlips.ResumeLayout(False)
        Me.GRPSlips.PerformLayout()
        CType(Me.PictureColorPicker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GRPTasks_Heading As System.Windows.Forms.Label
    Friend WithEvents GRPTasks_Rule As System.Windows.Forms.Panel
    Friend WithEvents GRPSlips As System.Windows.Forms.Panel
    Friend WithEvents RBMakeBaselineWithSlip As System.Windows.Forms.RadioButton
    Friend WithEvents RBAnchorAndAddConnector As System.Windows.Forms.RadioButton
    Friend WithEvents CBDateField As System.Windows.Forms.ComboBox
    Friend WithEvents RBRestyle As System.Windows.Forms.RadioButton
    Friend WithEvents CHKHighlight As System.Windows.Forms.CheckBox
    Friend WithEvents RBDateChangeAndReport As System.Windows.Forms.RadioButton
    Friend WithEvents CBNewSymbol As System.Windows.Forms.ComboBox
    Friend WithEvents CBAnchorSymbol As System.Windows.Forms.ComboBox
    Friend WithEvents CBAnchorConnector As System.Windows.Forms.ComboBox
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents PictureColorPicker As PictureBox
End Class
