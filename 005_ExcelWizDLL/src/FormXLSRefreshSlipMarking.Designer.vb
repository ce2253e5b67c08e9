<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormXLSRefreshSlipMarking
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSRefreshSlipMarking))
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
        Me.Panel2.Location = New System.Drawing.Point(-1, 427)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(505, 37)
        Me.Panel2.TabIndex = 9
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(408, 1)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 1
        Me.WIZFINISHBUTTON.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Keep these choices for the refresh.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(8, 1)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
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
        Me.Label12.Location = New System.Drawing.Point(9, 5)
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
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(505, 37)
        Me.Panel1.TabIndex = 5
        '
        'GRPTasks_Heading
        '
        Me.GRPTasks_Heading.AutoSize = True
        Me.GRPTasks_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GRPTasks_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GRPTasks_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GRPTasks_Heading.Location = New System.Drawing.Point(1, 37)
        Me.GRPTasks_Heading.Name = "GRPTasks_Heading"
        Me.GRPTasks_Heading.Size = New System.Drawing.Size(280, 18)
        Me.GRPTasks_Heading.TabIndex = 990
        Me.GRPTasks_Heading.Text = "When a symbol with this date field changes:"
        '
        'GRPTasks_Rule
        '
        Me.GRPTasks_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GRPTasks_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GRPTasks_Rule.Name = "GRPTasks_Rule"
        Me.GRPTasks_Rule.Size = New System.Drawing.Size(469, 1)
        Me.GRPTasks_Rule.TabIndex = 991
        '
        'GRPSlips
        '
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
        Me.GRPSlips.Location = New System.Drawing.Point(12, 44)
        Me.GRPSlips.Name = "GRPSlips"
        Me.GRPSlips.Size = New System.Drawing.Size(477, 376)
        Me.GRPSlips.TabIndex = 6
        '
        'PictureColorPicker
        '
        Me.PictureColorPicker.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureColorPicker.Location = New System.Drawing.Point(331, 142)
        Me.PictureColorPicker.Name = "PictureColorPicker"
        Me.PictureColorPicker.Size = New System.Drawing.Size(91, 19)
        Me.PictureColorPicker.TabIndex = 1004
        Me.PictureColorPicker.TabStop = False
        '
        'CBNewSymbol
        '
        Me.CBNewSymbol.FormattingEnabled = True
        Me.CBNewSymbol.Location = New System.Drawing.Point(174, 138)
        Me.CBNewSymbol.Name = "CBNewSymbol"
        Me.CBNewSymbol.Size = New System.Drawing.Size(132, 26)
        Me.CBNewSymbol.TabIndex = 1003
        '
        'CBAnchorSymbol
        '
        Me.CBAnchorSymbol.FormattingEnabled = True
        Me.CBAnchorSymbol.Location = New System.Drawing.Point(199, 182)
        Me.CBAnchorSymbol.Name = "CBAnchorSymbol"
        Me.CBAnchorSymbol.Size = New System.Drawing.Size(144, 26)
        Me.CBAnchorSymbol.TabIndex = 1006
        '
        'CBAnchorConnector
        '
        Me.CBAnchorConnector.FormattingEnabled = True
        Me.CBAnchorConnector.Location = New System.Drawing.Point(359, 182)
        Me.CBAnchorConnector.Name = "CBAnchorConnector"
        Me.CBAnchorConnector.Size = New System.Drawing.Size(90, 26)
        Me.CBAnchorConnector.TabIndex = 1007
        '
        'RBDateChangeAndReport
        '
        Me.RBDateChangeAndReport.AutoSize = True
        Me.RBDateChangeAndReport.Location = New System.Drawing.Point(41, 277)
        Me.RBDateChangeAndReport.Name = "RBDateChangeAndReport"
        Me.RBDateChangeAndReport.Size = New System.Drawing.Size(220, 22)
        Me.RBDateChangeAndReport.TabIndex = 1002
        Me.RBDateChangeAndReport.TabStop = True
        Me.RBDateChangeAndReport.Text = "Just change the date and report"
        Me.ToolTip1.SetToolTip(Me.RBDateChangeAndReport, "Move the symbol and list the change in the refresh report; nothing on the chart m" &
        "arks it.")
        Me.RBDateChangeAndReport.UseVisualStyleBackColor = True
        '
        'RBMakeBaselineWithSlip
        '
        Me.RBMakeBaselineWithSlip.AutoSize = True
        Me.RBMakeBaselineWithSlip.Location = New System.Drawing.Point(41, 230)
        Me.RBMakeBaselineWithSlip.Name = "RBMakeBaselineWithSlip"
        Me.RBMakeBaselineWithSlip.Size = New System.Drawing.Size(172, 22)
        Me.RBMakeBaselineWithSlip.TabIndex = 999
        Me.RBMakeBaselineWithSlip.TabStop = True
        Me.RBMakeBaselineWithSlip.Text = "Make baseline with slip"
        Me.ToolTip1.SetToolTip(Me.RBMakeBaselineWithSlip, "Leave a baseline symbol at the old date.")
        Me.RBMakeBaselineWithSlip.UseVisualStyleBackColor = True
        '
        'RBAnchorAndAddConnector
        '
        Me.RBAnchorAndAddConnector.AutoSize = True
        Me.RBAnchorAndAddConnector.Location = New System.Drawing.Point(41, 186)
        Me.RBAnchorAndAddConnector.Name = "RBAnchorAndAddConnector"
        Me.RBAnchorAndAddConnector.Size = New System.Drawing.Size(152, 22)
        Me.RBAnchorAndAddConnector.TabIndex = 998
        Me.RBAnchorAndAddConnector.TabStop = True
        Me.RBAnchorAndAddConnector.Text = "Anchor+new symbol"
        Me.ToolTip1.SetToolTip(Me.RBAnchorAndAddConnector, "Leave a smaller symbol at the old date, connected to the moved one.")
        Me.RBAnchorAndAddConnector.UseVisualStyleBackColor = True
        '
        'CBDateField
        '
        Me.CBDateField.FormattingEnabled = True
        Me.CBDateField.Location = New System.Drawing.Point(23, 60)
        Me.CBDateField.Name = "CBDateField"
        Me.CBDateField.Size = New System.Drawing.Size(190, 26)
        Me.CBDateField.TabIndex = 997
        Me.ToolTip1.SetToolTip(Me.CBDateField, "Only symbols following this date are marked; Any date field marks them all.")
        '
        'RBRestyle
        '
        Me.RBRestyle.AutoSize = True
        Me.RBRestyle.Location = New System.Drawing.Point(41, 142)
        Me.RBRestyle.Name = "RBRestyle"
        Me.RBRestyle.Size = New System.Drawing.Size(120, 22)
        Me.RBRestyle.TabIndex = 995
        Me.RBRestyle.TabStop = True
        Me.RBRestyle.Text = "Change symbol"
        Me.ToolTip1.SetToolTip(Me.RBRestyle, "Give the moved symbol another toolbox symbol and/or color.")
        Me.RBRestyle.UseVisualStyleBackColor = True
        '
        'CHKHighlight
        '
        Me.CHKHighlight.AutoSize = True
        Me.CHKHighlight.Location = New System.Drawing.Point(41, 98)
        Me.CHKHighlight.Name = "CHKHighlight"
        Me.CHKHighlight.Size = New System.Drawing.Size(175, 22)
        Me.CHKHighlight.TabIndex = 994
        Me.CHKHighlight.Text = "Highlight changed dates"
        Me.ToolTip1.SetToolTip(Me.CHKHighlight, "Milestones' own highlight of the symbols whose dates moved; the same choice as on" &
        " the refresh form, and it combines with any option below.")
        Me.CHKHighlight.UseVisualStyleBackColor = True
        '
        'FormXLSRefreshSlipMarking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(504, 464)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GRPSlips)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSRefreshSlipMarking"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Slip marking options"
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GRPSlips.ResumeLayout(False)
        Me.GRPSlips.PerformLayout()
        CType(Me.PictureColorPicker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel2 As Panel
    Friend WithEvents WIZFINISHBUTTON As Button
    Public WithEvents ToolTip1 As ToolTip
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GRPTasks_Heading As Label
    Friend WithEvents GRPTasks_Rule As Panel
    Friend WithEvents GRPSlips As Panel
    Friend WithEvents RBMakeBaselineWithSlip As RadioButton
    Friend WithEvents RBAnchorAndAddConnector As RadioButton
    Friend WithEvents CBDateField As ComboBox
    Friend WithEvents RBRestyle As RadioButton
    Friend WithEvents CHKHighlight As CheckBox
    Friend WithEvents RBDateChangeAndReport As RadioButton
    Friend WithEvents CBNewSymbol As ComboBox
    Friend WithEvents CBAnchorSymbol As ComboBox
    Friend WithEvents CBAnchorConnector As ComboBox
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents PictureColorPicker As PictureBox
End Class
