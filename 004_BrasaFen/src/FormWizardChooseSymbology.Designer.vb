<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardChooseSymbology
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardChooseSymbology))
        Me.Updownsymbologyset = New System.Windows.Forms.NumericUpDown()
        Me.LBL_Icon = New System.Windows.Forms.Label()
        Me.CB_Icon = New System.Windows.Forms.ComboBox()
        Me.CHK_RollUp = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CBsymbology = New System.Windows.Forms.ComboBox()
        Me.BTNOptionalSymbols = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.WIZBACKBUTTON = New System.Windows.Forms.Button()
        Me.WIZNEXTBUTTON = New System.Windows.Forms.Button()
        Me.Schedulepic = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        CType(Me.Updownsymbologyset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Schedulepic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Updownsymbologyset
        '
        Me.Updownsymbologyset.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Updownsymbologyset.Location = New System.Drawing.Point(229, 63)
        Me.Updownsymbologyset.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.Updownsymbologyset.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Updownsymbologyset.Name = "Updownsymbologyset"
        Me.Updownsymbologyset.Size = New System.Drawing.Size(36, 23)
        Me.Updownsymbologyset.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Updownsymbologyset, "Pick a different set of symbols and colors for the symbology chosen above.")
        Me.Updownsymbologyset.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LBL_Icon
        '
        Me.LBL_Icon.AutoSize = True
        Me.LBL_Icon.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LBL_Icon.Location = New System.Drawing.Point(46, 96)
        Me.LBL_Icon.Name = "LBL_Icon"
        Me.LBL_Icon.Size = New System.Drawing.Size(56, 15)
        Me.LBL_Icon.TabIndex = 20
        Me.LBL_Icon.Text = "Icon field"
        Me.LBL_Icon.Visible = False
        '
        'CB_Icon
        '
        Me.CB_Icon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Icon.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CB_Icon.FormattingEnabled = True
        Me.CB_Icon.Location = New System.Drawing.Point(108, 93)
        Me.CB_Icon.Name = "CB_Icon"
        Me.CB_Icon.Size = New System.Drawing.Size(159, 23)
        Me.CB_Icon.TabIndex = 21
        Me.CB_Icon.Visible = False
        '
        'CHK_RollUp
        '
        Me.CHK_RollUp.AutoSize = True
        Me.CHK_RollUp.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHK_RollUp.Location = New System.Drawing.Point(443, 61)
        Me.CHK_RollUp.Name = "CHK_RollUp"
        Me.CHK_RollUp.Size = New System.Drawing.Size(110, 19)
        Me.CHK_RollUp.TabIndex = 6
        Me.CHK_RollUp.Text = "Roll up symbols"
        Me.ToolTip1.SetToolTip(Me.CHK_RollUp, "Roll each task's symbols up onto its summary bar, and show the summary bars. Mile" &
        "stone symbologies only.")
        Me.CHK_RollUp.UseVisualStyleBackColor = True
        Me.CHK_RollUp.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(108, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(115, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Symbology Set:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBsymbology
        '
        Me.CBsymbology.BackColor = System.Drawing.SystemColors.Window
        Me.CBsymbology.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBsymbology.FormattingEnabled = True
        Me.CBsymbology.Location = New System.Drawing.Point(63, 15)
        Me.CBsymbology.Name = "CBsymbology"
        Me.CBsymbology.Size = New System.Drawing.Size(202, 23)
        Me.CBsymbology.TabIndex = 1
        Me.CBsymbology.Text = "Gantt bars - current "
        Me.ToolTip1.SetToolTip(Me.CBsymbology, "How each task is drawn: bars, milestones, with or without a baseline.")
        '
        'BTNOptionalSymbols
        '
        Me.BTNOptionalSymbols.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNOptionalSymbols.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNOptionalSymbols.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNOptionalSymbols.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNOptionalSymbols.ForeColor = System.Drawing.Color.Black
        Me.BTNOptionalSymbols.Location = New System.Drawing.Point(389, 16)
        Me.BTNOptionalSymbols.Name = "BTNOptionalSymbols"
        Me.BTNOptionalSymbols.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTNOptionalSymbols.Size = New System.Drawing.Size(164, 22)
        Me.BTNOptionalSymbols.TabIndex = 2
        Me.BTNOptionalSymbols.Text = "Customize"
        Me.ToolTip1.SetToolTip(Me.BTNOptionalSymbols, "Add optional symbols and bars for other date fields.")
        Me.BTNOptionalSymbols.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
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
        'Schedulepic
        '
        Me.Schedulepic.BackColor = System.Drawing.Color.White
        Me.Schedulepic.Cursor = System.Windows.Forms.Cursors.Default
        Me.Schedulepic.ErrorImage = Nothing
        Me.Schedulepic.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Schedulepic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Schedulepic.Location = New System.Drawing.Point(90, 52)
        Me.Schedulepic.Name = "Schedulepic"
        Me.Schedulepic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Schedulepic.Size = New System.Drawing.Size(435, 280)
        Me.Schedulepic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Schedulepic.TabIndex = 2
        Me.Schedulepic.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label4.Location = New System.Drawing.Point(287, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(0, 23)
        Me.Label4.TabIndex = 1
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.LBL_Icon)
        Me.GroupBox1.Controls.Add(Me.CB_Icon)
        Me.GroupBox1.Controls.Add(Me.Updownsymbologyset)
        Me.GroupBox1.Controls.Add(Me.CHK_RollUp)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CBsymbology)
        Me.GroupBox1.Controls.Add(Me.BTNOptionalSymbols)
        Me.GroupBox1.Location = New System.Drawing.Point(22, 374)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(577, 131)
        Me.GroupBox1.TabIndex = 3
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
        Me.Label6.Size = New System.Drawing.Size(208, 30)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Choose symbology"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZNEXTBUTTON)
        Me.Panel2.Controls.Add(Me.WIZBACKBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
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
        Me.GroupBox3.TabIndex = 993
        Me.GroupBox3.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(41, 360)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(124, 18)
        Me.Label12.TabIndex = 996
        Me.Label12.Text = "Choose symbology"
        '
        'FormWizardChooseSymbology
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(621, 611)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Schedulepic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizardChooseSymbology"
        Me.TopMost = True
        CType(Me.Updownsymbologyset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Schedulepic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Updownsymbologyset As NumericUpDown
    Friend WithEvents LBL_Icon As Label
    Friend WithEvents CB_Icon As ComboBox
    Friend WithEvents CHK_RollUp As CheckBox
    Public WithEvents ToolTip1 As ToolTip
    Public WithEvents Label1 As Label
    Friend WithEvents CBsymbology As ComboBox
    Public WithEvents BTNOptionalSymbols As Button
    Public WithEvents Schedulepic As PictureBox
    Public WithEvents Label4 As Label
    Friend WithEvents WIZFINISHBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents WIZBACKBUTTON As Button
    Friend WithEvents WIZNEXTBUTTON As Button
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label12 As Label
End Class
