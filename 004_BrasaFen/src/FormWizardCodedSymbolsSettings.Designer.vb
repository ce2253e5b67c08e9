<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormWizardCodedSymbolsSettings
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TBColumnHeading = New System.Windows.Forms.TextBox()
        Me.CHKShowBar = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CBMilestoneLevel = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CBToolboxSymbolType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CBSymbolColor = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CBSymbolSize = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CBSymbolDatePlacement = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CBSymbolTextPlacement = New System.Windows.Forms.ComboBox()
        Me.BTNOK = New System.Windows.Forms.Button()
        Me.BTNCancel = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(9, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(260, 30)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Coded Symbols settings"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(12, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(170, 18)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Column heading"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TBColumnHeading
        '
        Me.TBColumnHeading.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TBColumnHeading.Location = New System.Drawing.Point(188, 53)
        Me.TBColumnHeading.Name = "TBColumnHeading"
        Me.TBColumnHeading.Size = New System.Drawing.Size(262, 23)
        Me.TBColumnHeading.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TBColumnHeading, "The heading printed above the code column.")
        '
        'CHKShowBar
        '
        Me.CHKShowBar.AutoSize = True
        Me.CHKShowBar.BackColor = System.Drawing.Color.Transparent
        Me.CHKShowBar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKShowBar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKShowBar.Location = New System.Drawing.Point(464, 55)
        Me.CHKShowBar.Name = "CHKShowBar"
        Me.CHKShowBar.Size = New System.Drawing.Size(76, 19)
        Me.CHKShowBar.TabIndex = 3
        Me.CHKShowBar.Text = "Show bar"
        Me.ToolTip1.SetToolTip(Me.CHKShowBar, "Draw a bar joining the symbols on each row.")
        Me.CHKShowBar.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(170, 18)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Milestone level (-5 to +5)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBMilestoneLevel
        '
        Me.CBMilestoneLevel.BackColor = System.Drawing.SystemColors.Window
        Me.CBMilestoneLevel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBMilestoneLevel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBMilestoneLevel.Location = New System.Drawing.Point(188, 92)
        Me.CBMilestoneLevel.Name = "CBMilestoneLevel"
        Me.CBMilestoneLevel.Size = New System.Drawing.Size(88, 23)
        Me.CBMilestoneLevel.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CBMilestoneLevel, "The Microsoft Project field holding each symbol's level above or below the middle" &
        " of its row.")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(170, 18)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Toolbox symbol type (1 - 64)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBToolboxSymbolType
        '
        Me.CBToolboxSymbolType.BackColor = System.Drawing.SystemColors.Window
        Me.CBToolboxSymbolType.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBToolboxSymbolType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBToolboxSymbolType.Location = New System.Drawing.Point(188, 122)
        Me.CBToolboxSymbolType.Name = "CBToolboxSymbolType"
        Me.CBToolboxSymbolType.Size = New System.Drawing.Size(88, 23)
        Me.CBToolboxSymbolType.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CBToolboxSymbolType, "The Microsoft Project field holding the toolbox symbol number for each task.")
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(12, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(170, 18)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Symbol color (1 - 18)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBSymbolColor
        '
        Me.CBSymbolColor.BackColor = System.Drawing.SystemColors.Window
        Me.CBSymbolColor.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBSymbolColor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBSymbolColor.Location = New System.Drawing.Point(188, 152)
        Me.CBSymbolColor.Name = "CBSymbolColor"
        Me.CBSymbolColor.Size = New System.Drawing.Size(88, 23)
        Me.CBSymbolColor.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.CBSymbolColor, "The Microsoft Project field holding each symbol's color.")
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(282, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 18)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Symbol size (0.25 - 5.0)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBSymbolSize
        '
        Me.CBSymbolSize.BackColor = System.Drawing.SystemColors.Window
        Me.CBSymbolSize.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBSymbolSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBSymbolSize.Location = New System.Drawing.Point(464, 92)
        Me.CBSymbolSize.Name = "CBSymbolSize"
        Me.CBSymbolSize.Size = New System.Drawing.Size(88, 23)
        Me.CBSymbolSize.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.CBSymbolSize, "The Microsoft Project field holding each symbol's size.")
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(282, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(176, 18)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Symbol date position (1 - 13)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBSymbolDatePlacement
        '
        Me.CBSymbolDatePlacement.BackColor = System.Drawing.SystemColors.Window
        Me.CBSymbolDatePlacement.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBSymbolDatePlacement.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBSymbolDatePlacement.Location = New System.Drawing.Point(464, 122)
        Me.CBSymbolDatePlacement.Name = "CBSymbolDatePlacement"
        Me.CBSymbolDatePlacement.Size = New System.Drawing.Size(88, 23)
        Me.CBSymbolDatePlacement.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.CBSymbolDatePlacement, "The Microsoft Project field holding where each symbol's date is printed.")
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(282, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(176, 18)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Symbol text position (1 - 13)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBSymbolTextPlacement
        '
        Me.CBSymbolTextPlacement.BackColor = System.Drawing.SystemColors.Window
        Me.CBSymbolTextPlacement.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBSymbolTextPlacement.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBSymbolTextPlacement.Location = New System.Drawing.Point(464, 152)
        Me.CBSymbolTextPlacement.Name = "CBSymbolTextPlacement"
        Me.CBSymbolTextPlacement.Size = New System.Drawing.Size(88, 23)
        Me.CBSymbolTextPlacement.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.CBSymbolTextPlacement, "The Microsoft Project field holding where each symbol's text is printed.")
        '
        'BTNOK
        '
        Me.BTNOK.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNOK.Location = New System.Drawing.Point(370, 196)
        Me.BTNOK.Name = "BTNOK"
        Me.BTNOK.Size = New System.Drawing.Size(88, 29)
        Me.BTNOK.TabIndex = 16
        Me.BTNOK.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.BTNOK, "Keep these settings for the Coded Symbols chart.")
        Me.BTNOK.UseVisualStyleBackColor = True
        '
        'BTNCancel
        '
        Me.BTNCancel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNCancel.Location = New System.Drawing.Point(464, 196)
        Me.BTNCancel.Name = "BTNCancel"
        Me.BTNCancel.Size = New System.Drawing.Size(88, 29)
        Me.BTNCancel.TabIndex = 17
        Me.BTNCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.BTNCancel, "Close without changing the settings.")
        Me.BTNCancel.UseVisualStyleBackColor = True
        '
        'FormWizardCodedSymbolsSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(564, 240)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TBColumnHeading)
        Me.Controls.Add(Me.CHKShowBar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CBMilestoneLevel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CBToolboxSymbolType)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CBSymbolColor)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CBSymbolSize)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CBSymbolDatePlacement)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CBSymbolTextPlacement)
        Me.Controls.Add(Me.BTNOK)
        Me.Controls.Add(Me.BTNCancel)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizardCodedSymbolsSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Coded Symbols settings"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents ToolTip1 As ToolTip
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Public WithEvents TBColumnHeading As TextBox
    Public WithEvents CHKShowBar As CheckBox
    Friend WithEvents Label1 As Label
    Public WithEvents CBMilestoneLevel As ComboBox
    Friend WithEvents Label2 As Label
    Public WithEvents CBToolboxSymbolType As ComboBox
    Friend WithEvents Label3 As Label
    Public WithEvents CBSymbolColor As ComboBox
    Friend WithEvents Label4 As Label
    Public WithEvents CBSymbolSize As ComboBox
    Friend WithEvents Label5 As Label
    Public WithEvents CBSymbolDatePlacement As ComboBox
    Friend WithEvents Label6 As Label
    Public WithEvents CBSymbolTextPlacement As ComboBox
    Friend WithEvents BTNOK As Button
    Friend WithEvents BTNCancel As Button
End Class
