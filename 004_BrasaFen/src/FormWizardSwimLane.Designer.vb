<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormWizardSwimLane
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardSwimLane))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CBcodedtype = New System.Windows.Forms.ComboBox()
        Me.BTNSetColors = New System.Windows.Forms.Button()
        Me.BTNGetTemplate = New System.Windows.Forms.Button()
        Me.CB_Icon = New System.Windows.Forms.ComboBox()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.CHKUseCustomTemplate = New System.Windows.Forms.CheckBox()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.WIZBACKBUTTON = New System.Windows.Forms.Button()
        Me.WIZNEXTBUTTON = New System.Windows.Forms.Button()
        Me.BTNMoreSettings = New System.Windows.Forms.Button()
        Me.TXTSwimDescription = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.CustomTypeLabel = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.LBL_Icon = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'CBcodedtype
        '
        Me.CBcodedtype.BackColor = System.Drawing.SystemColors.Window
        Me.CBcodedtype.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBcodedtype.FormattingEnabled = True
        Me.CBcodedtype.Items.AddRange(New Object() {"Birds on the Wire", "Coded Finish Dates", "Coded Gantt Bars", "Coded Gantt Chart", "Dynamic Rollup", "Coded Presentation Timeline", "Coded Symbols", "Coded Symbols and Bars", "Coded Symbols With Slips", "Coded Symbols and Bars 2", "Coded Outlined"})
        Me.CBcodedtype.Location = New System.Drawing.Point(93, 11)
        Me.CBcodedtype.Name = "CBcodedtype"
        Me.CBcodedtype.Size = New System.Drawing.Size(197, 23)
        Me.CBcodedtype.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CBcodedtype, "The kind of swim lane chart to build.")
        '
        'BTNSetColors
        '
        Me.BTNSetColors.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNSetColors.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNSetColors.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNSetColors.ForeColor = System.Drawing.Color.Black
        Me.BTNSetColors.Location = New System.Drawing.Point(154, 38)
        Me.BTNSetColors.Name = "BTNSetColors"
        Me.BTNSetColors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTNSetColors.Size = New System.Drawing.Size(136, 25)
        Me.BTNSetColors.TabIndex = 7
        Me.BTNSetColors.Text = "Set up swimlanes"
        Me.ToolTip1.SetToolTip(Me.BTNSetColors, "Set the name, color and symbology for each code.")
        Me.BTNSetColors.UseVisualStyleBackColor = False
        '
        'BTNGetTemplate
        '
        Me.BTNGetTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNGetTemplate.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNGetTemplate.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.BTNGetTemplate.Location = New System.Drawing.Point(154, 110)
        Me.BTNGetTemplate.Name = "BTNGetTemplate"
        Me.BTNGetTemplate.Size = New System.Drawing.Size(136, 25)
        Me.BTNGetTemplate.TabIndex = 30
        Me.BTNGetTemplate.Text = "Get template"
        Me.ToolTip1.SetToolTip(Me.BTNGetTemplate, "Pick a Milestones Professional " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "schedule to use as a starter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "schedule for this import.")
        Me.BTNGetTemplate.UseVisualStyleBackColor = False
        Me.BTNGetTemplate.Visible = False
        '
        'CB_Icon
        '
        Me.CB_Icon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Icon.FormattingEnabled = True
        Me.CB_Icon.Location = New System.Drawing.Point(117, 149)
        Me.CB_Icon.Name = "CB_Icon"
        Me.CB_Icon.Size = New System.Drawing.Size(173, 21)
        Me.CB_Icon.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.CB_Icon, "A text field whose character is drawn as each task's symbol, in the template's sy" &
        "mbol mark font. (none) turns it off.")
        Me.CB_Icon.Visible = False
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(351, 5)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 2
        Me.WIZFINISHBUTTON.Text = "make chart"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Build the chart now, using the settings on this page.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'CHKUseCustomTemplate
        '
        Me.CHKUseCustomTemplate.AutoSize = True
        Me.CHKUseCustomTemplate.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKUseCustomTemplate.Location = New System.Drawing.Point(22, 113)
        Me.CHKUseCustomTemplate.Name = "CHKUseCustomTemplate"
        Me.CHKUseCustomTemplate.Size = New System.Drawing.Size(118, 19)
        Me.CHKUseCustomTemplate.TabIndex = 28
        Me.CHKUseCustomTemplate.Text = "Custom template"
        Me.ToolTip1.SetToolTip(Me.CHKUseCustomTemplate, "Build on one of your own Milestones templates instead of the standard coded templ" &
        "ate.")
        Me.CHKUseCustomTemplate.UseVisualStyleBackColor = True
        Me.CHKUseCustomTemplate.Visible = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(186, 5)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 1
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close the wizard without building a chart.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'WIZBACKBUTTON
        '
        Me.WIZBACKBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZBACKBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZBACKBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZBACKBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZBACKBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZBACKBUTTON.Location = New System.Drawing.Point(21, 5)
        Me.WIZBACKBUTTON.Name = "WIZBACKBUTTON"
        Me.WIZBACKBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZBACKBUTTON.TabIndex = 0
        Me.WIZBACKBUTTON.Text = "back"
        Me.ToolTip1.SetToolTip(Me.WIZBACKBUTTON, "Go back to the previous page.")
        Me.WIZBACKBUTTON.UseVisualStyleBackColor = False
        '
        'WIZNEXTBUTTON
        '
        Me.WIZNEXTBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZNEXTBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZNEXTBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZNEXTBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZNEXTBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZNEXTBUTTON.Location = New System.Drawing.Point(516, 5)
        Me.WIZNEXTBUTTON.Name = "WIZNEXTBUTTON"
        Me.WIZNEXTBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZNEXTBUTTON.TabIndex = 3
        Me.WIZNEXTBUTTON.Text = "next"
        Me.ToolTip1.SetToolTip(Me.WIZNEXTBUTTON, "Go on to the next page.")
        Me.WIZNEXTBUTTON.UseVisualStyleBackColor = False
        '
        'BTNMoreSettings
        '
        Me.BTNMoreSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNMoreSettings.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNMoreSettings.Location = New System.Drawing.Point(154, 76)
        Me.BTNMoreSettings.Name = "BTNMoreSettings"
        Me.BTNMoreSettings.Size = New System.Drawing.Size(136, 25)
        Me.BTNMoreSettings.TabIndex = 60
        Me.BTNMoreSettings.Text = "More settings..."
        Me.ToolTip1.SetToolTip(Me.BTNMoreSettings, "Baseline, matching colors, summary bars, minimized rows and the Coded Symbols and " &
        "Bars fields.")
        Me.BTNMoreSettings.UseVisualStyleBackColor = False
        '
        'TXTSwimDescription
        '
        Me.TXTSwimDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.TXTSwimDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TXTSwimDescription.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.TXTSwimDescription.Location = New System.Drawing.Point(317, 15)
        Me.TXTSwimDescription.Multiline = True
        Me.TXTSwimDescription.Name = "TXTSwimDescription"
        Me.TXTSwimDescription.ReadOnly = True
        Me.TXTSwimDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXTSwimDescription.Size = New System.Drawing.Size(287, 159)
        Me.TXTSwimDescription.TabIndex = 61
        Me.TXTSwimDescription.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label4.Location = New System.Drawing.Point(253, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(0, 23)
        Me.Label4.TabIndex = 1
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.White
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ErrorImage = Nothing
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(90, 52)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(435, 280)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture1.TabIndex = 2
        Me.Picture1.TabStop = False
        '
        'CustomTypeLabel
        '
        Me.CustomTypeLabel.AutoSize = True
        Me.CustomTypeLabel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.CustomTypeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CustomTypeLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CustomTypeLabel.Location = New System.Drawing.Point(13, 15)
        Me.CustomTypeLabel.Name = "CustomTypeLabel"
        Me.CustomTypeLabel.Size = New System.Drawing.Size(74, 18)
        Me.CustomTypeLabel.TabIndex = 0
        Me.CustomTypeLabel.Text = "Pick a type"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CHKUseCustomTemplate)
        Me.GroupBox1.Controls.Add(Me.BTNGetTemplate)
        Me.GroupBox1.Controls.Add(Me.LBL_Icon)
        Me.GroupBox1.Controls.Add(Me.CB_Icon)
        Me.GroupBox1.Controls.Add(Me.BTNMoreSettings)
        Me.GroupBox1.Controls.Add(Me.TXTSwimDescription)
        Me.GroupBox1.Controls.Add(Me.BTNSetColors)
        Me.GroupBox1.Controls.Add(Me.CustomTypeLabel)
        Me.GroupBox1.Controls.Add(Me.CBcodedtype)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 359)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(625, 197)
        Me.GroupBox1.TabIndex = 3
        '
        'LBL_Icon
        '
        Me.LBL_Icon.AutoSize = True
        Me.LBL_Icon.Location = New System.Drawing.Point(55, 152)
        Me.LBL_Icon.Name = "LBL_Icon"
        Me.LBL_Icon.Size = New System.Drawing.Size(50, 13)
        Me.LBL_Icon.TabIndex = 40
        Me.LBL_Icon.Text = "Icon field"
        Me.LBL_Icon.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(627, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(9, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(299, 30)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Create a swimlane schedule"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZNEXTBUTTON)
        Me.Panel2.Controls.Add(Me.WIZBACKBUTTON)
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 574)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(627, 37)
        Me.Panel2.TabIndex = 4
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Silver
        Me.GroupBox3.Location = New System.Drawing.Point(13, 340)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(604, 1)
        Me.GroupBox3.TabIndex = 994
        Me.GroupBox3.TabStop = False
        '
        'FormWizardSwimLane
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(622, 611)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizardSwimLane"
        Me.TopMost = True
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Public WithEvents ToolTip1 As ToolTip
    Public WithEvents Picture1 As PictureBox
    Public WithEvents Label4 As Label
    Friend WithEvents WIZFINISHBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents WIZBACKBUTTON As Button
    Friend WithEvents WIZNEXTBUTTON As Button
    Friend WithEvents CustomTypeLabel As Label
    Friend WithEvents CBcodedtype As ComboBox
    Public WithEvents BTNSetColors As Button
    Friend WithEvents BTNMoreSettings As Button
    Friend WithEvents TXTSwimDescription As TextBox
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents BTNGetTemplate As Button
    Friend WithEvents CHKUseCustomTemplate As CheckBox
    Public WithEvents LBL_Icon As Label
    Public WithEvents CB_Icon As ComboBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents GroupBox3 As GroupBox
End Class
