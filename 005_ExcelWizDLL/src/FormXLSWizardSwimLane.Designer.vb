<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSWizardSwimLane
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSWizardSwimLane))
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.BTN_Back = New System.Windows.Forms.Button()
        Me.BTN_MakeChart = New System.Windows.Forms.Button()
        Me.BTN_LoadTemplate = New System.Windows.Forms.Button()
        Me.BTN_SetUpCodes = New System.Windows.Forms.Button()
        Me.BTNMoreSettings = New System.Windows.Forms.Button()
        Me.TXTSwimDescription = New System.Windows.Forms.TextBox()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Next = New System.Windows.Forms.Button()
        Me.CustomTypeLabel = New System.Windows.Forms.Label()
        Me.CBcodedtype = New System.Windows.Forms.ComboBox()
        Me.CurrentTemplate = New System.Windows.Forms.Label()
        Me.CurrentTemplateLabel = New System.Windows.Forms.Label()
        Me.KeepPersonalTemplate = New System.Windows.Forms.CheckBox()
        Me.LBL_LaneLoad = New System.Windows.Forms.Label()
        Me.CB_LaneLoad = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.Panel()
        Me.UsedSymbologyLabel = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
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
        Me.BTN_Back.TabIndex = 0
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
        Me.BTN_MakeChart.TabIndex = 1
        Me.BTN_MakeChart.Text = "make chart"
        Me.ToolTip1.SetToolTip(Me.BTN_MakeChart, "Build the chart now, using the settings on this page.")
        Me.BTN_MakeChart.UseVisualStyleBackColor = False
        '
        'BTN_LoadTemplate
        '
        Me.BTN_LoadTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_LoadTemplate.FlatAppearance.BorderSize = 0
        Me.BTN_LoadTemplate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BTN_LoadTemplate.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LoadTemplate.ForeColor = System.Drawing.Color.Black
        Me.BTN_LoadTemplate.Location = New System.Drawing.Point(36, 84)
        Me.BTN_LoadTemplate.Name = "BTN_LoadTemplate"
        Me.BTN_LoadTemplate.Size = New System.Drawing.Size(97, 29)
        Me.BTN_LoadTemplate.TabIndex = 14
        Me.BTN_LoadTemplate.Text = "load template"
        Me.ToolTip1.SetToolTip(Me.BTN_LoadTemplate, "Use one of your own Milestones templates instead of the standard coded template.")
        Me.BTN_LoadTemplate.UseVisualStyleBackColor = False
        '
        'BTN_SetUpCodes
        '
        Me.BTN_SetUpCodes.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_SetUpCodes.FlatAppearance.BorderSize = 0
        Me.BTN_SetUpCodes.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BTN_SetUpCodes.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SetUpCodes.ForeColor = System.Drawing.Color.Black
        Me.BTN_SetUpCodes.Location = New System.Drawing.Point(36, 52)
        Me.BTN_SetUpCodes.Name = "BTN_SetUpCodes"
        Me.BTN_SetUpCodes.Size = New System.Drawing.Size(227, 29)
        Me.BTN_SetUpCodes.TabIndex = 7
        Me.BTN_SetUpCodes.Text = "set up codes"
        Me.ToolTip1.SetToolTip(Me.BTN_SetUpCodes, "Set the name, color and symbology for each code.")
        Me.BTN_SetUpCodes.UseVisualStyleBackColor = False
        '
        'BTNMoreSettings
        '
        Me.BTNMoreSettings.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNMoreSettings.Location = New System.Drawing.Point(330, 18)
        Me.BTNMoreSettings.Name = "BTNMoreSettings"
        Me.BTNMoreSettings.Size = New System.Drawing.Size(150, 29)
        Me.BTNMoreSettings.TabIndex = 60
        Me.BTNMoreSettings.Text = "More settings..."
        Me.ToolTip1.SetToolTip(Me.BTNMoreSettings, "Minimize rows and the Coded Symbols and Bars columns.")
        Me.BTNMoreSettings.UseVisualStyleBackColor = True
        '
        'TXTSwimDescription
        '
        Me.TXTSwimDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.TXTSwimDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TXTSwimDescription.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TXTSwimDescription.Location = New System.Drawing.Point(330, 62)
        Me.TXTSwimDescription.Multiline = True
        Me.TXTSwimDescription.Name = "TXTSwimDescription"
        Me.TXTSwimDescription.ReadOnly = True
        Me.TXTSwimDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXTSwimDescription.Size = New System.Drawing.Size(251, 142)
        Me.TXTSwimDescription.TabIndex = 61
        Me.TXTSwimDescription.TabStop = False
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
        Me.BTN_Next.TabIndex = 3
        Me.BTN_Next.Text = "next"
        Me.ToolTip1.SetToolTip(Me.BTN_Next, "Go on to choose the columns that supply each symbol's text and note.")
        Me.BTN_Next.UseVisualStyleBackColor = False
        '
        'CustomTypeLabel
        '
        Me.CustomTypeLabel.AutoSize = True
        Me.CustomTypeLabel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.CustomTypeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CustomTypeLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CustomTypeLabel.Location = New System.Drawing.Point(10, 0)
        Me.CustomTypeLabel.Name = "CustomTypeLabel"
        Me.CustomTypeLabel.Size = New System.Drawing.Size(74, 18)
        Me.CustomTypeLabel.TabIndex = 0
        Me.CustomTypeLabel.Text = "Pick a type"
        '
        'CBcodedtype
        '
        Me.CBcodedtype.BackColor = System.Drawing.SystemColors.Window
        Me.CBcodedtype.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcodedtype.FormattingEnabled = True
        Me.CBcodedtype.Items.AddRange(New Object() {"Birds on the Wire", "Coded Finish Dates", "Coded Gantt Bars", "Coded Presentation Timeline", "Coded Symbols and Bars", "Coded Symbols and Bars 2", "Coded Work Centers"})
        Me.CBcodedtype.Location = New System.Drawing.Point(35, 20)
        Me.CBcodedtype.Name = "CBcodedtype"
        Me.CBcodedtype.Size = New System.Drawing.Size(228, 25)
        Me.CBcodedtype.TabIndex = 1
        Me.CBcodedtype.Text = "Birds on the Wire"
        Me.ToolTip1.SetToolTip(Me.CBcodedtype, "The kind of coded chart to build: one lane per code, drawn as milestones, bars or" &
        " birds on the wire.")
        '
        'CurrentTemplate
        '
        Me.CurrentTemplate.AutoSize = True
        Me.CurrentTemplate.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CurrentTemplate.Location = New System.Drawing.Point(10, 153)
        Me.CurrentTemplate.Name = "CurrentTemplate"
        Me.CurrentTemplate.Size = New System.Drawing.Size(52, 17)
        Me.CurrentTemplate.TabIndex = 22
        Me.CurrentTemplate.Text = " ________"
        '
        'CurrentTemplateLabel
        '
        Me.CurrentTemplateLabel.AutoSize = True
        Me.CurrentTemplateLabel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.CurrentTemplateLabel.Location = New System.Drawing.Point(6, 127)
        Me.CurrentTemplateLabel.Name = "CurrentTemplateLabel"
        Me.CurrentTemplateLabel.Size = New System.Drawing.Size(113, 18)
        Me.CurrentTemplateLabel.TabIndex = 21
        Me.CurrentTemplateLabel.Text = "Template in use: "
        '
        'KeepPersonalTemplate
        '
        Me.KeepPersonalTemplate.AutoSize = True
        Me.KeepPersonalTemplate.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeepPersonalTemplate.Location = New System.Drawing.Point(151, 89)
        Me.KeepPersonalTemplate.Name = "KeepPersonalTemplate"
        Me.KeepPersonalTemplate.Size = New System.Drawing.Size(112, 21)
        Me.KeepPersonalTemplate.TabIndex = 18
        Me.KeepPersonalTemplate.Text = "Keep template"
        Me.ToolTip1.SetToolTip(Me.KeepPersonalTemplate, "Keep using the personal template loaded above rather than the standard one.")
        Me.KeepPersonalTemplate.UseVisualStyleBackColor = True
        '
        'LBL_LaneLoad
        '
        Me.LBL_LaneLoad.AutoSize = True
        Me.LBL_LaneLoad.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.LBL_LaneLoad.Location = New System.Drawing.Point(33, 182)
        Me.LBL_LaneLoad.Name = "LBL_LaneLoad"
        Me.LBL_LaneLoad.Size = New System.Drawing.Size(76, 17)
        Me.LBL_LaneLoad.TabIndex = 25
        Me.LBL_LaneLoad.Text = "Load graph"
        Me.ToolTip1.SetToolTip(Me.LBL_LaneLoad, "Coded Work Centers draws a data graph under the chart with one curve per lane: ho" &
        "w much of that lane's work is active on each day (up to eight lanes).")
        '
        'CB_LaneLoad
        '
        Me.CB_LaneLoad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_LaneLoad.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.CB_LaneLoad.FormattingEnabled = True
        Me.CB_LaneLoad.Location = New System.Drawing.Point(115, 179)
        Me.CB_LaneLoad.Name = "CB_LaneLoad"
        Me.CB_LaneLoad.Size = New System.Drawing.Size(175, 25)
        Me.CB_LaneLoad.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.CB_LaneLoad, "What the load graph measures: the number of orders active each day, or a numeric c" &
        "olumn (hours, quantity) spread over each order's days.")
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.White
        Me.GroupBox5.Controls.Add(Me.UsedSymbologyLabel)
        Me.GroupBox5.Controls.Add(Me.BTN_LoadTemplate)
        Me.GroupBox5.Controls.Add(Me.CurrentTemplateLabel)
        Me.GroupBox5.Controls.Add(Me.CurrentTemplate)
        Me.GroupBox5.Controls.Add(Me.LBL_LaneLoad)
        Me.GroupBox5.Controls.Add(Me.CB_LaneLoad)
        Me.GroupBox5.Controls.Add(Me.KeepPersonalTemplate)
        Me.GroupBox5.Controls.Add(Me.Panel1)
        Me.GroupBox5.Controls.Add(Me.BTNMoreSettings)
        Me.GroupBox5.Controls.Add(Me.TXTSwimDescription)
        Me.GroupBox5.Controls.Add(Me.BTN_SetUpCodes)
        Me.GroupBox5.Controls.Add(Me.CBcodedtype)
        Me.GroupBox5.Controls.Add(Me.CustomTypeLabel)
        Me.GroupBox5.Location = New System.Drawing.Point(26, 348)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(589, 220)
        Me.GroupBox5.TabIndex = 2
        '
        'UsedSymbologyLabel
        '
        Me.UsedSymbologyLabel.AutoSize = True
        Me.UsedSymbologyLabel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.UsedSymbologyLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.UsedSymbologyLabel.Location = New System.Drawing.Point(448, 62)
        Me.UsedSymbologyLabel.Name = "UsedSymbologyLabel"
        Me.UsedSymbologyLabel.Size = New System.Drawing.Size(0, 18)
        Me.UsedSymbologyLabel.TabIndex = 25
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(310, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(2, 168)
        Me.Panel1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(627, 37)
        Me.Panel2.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(9, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(252, 30)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Make a swimlane chart"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.BTN_Back)
        Me.Panel3.Controls.Add(Me.BTN_MakeChart)
        Me.Panel3.Controls.Add(Me.BTN_Cancel)
        Me.Panel3.Controls.Add(Me.BTN_Next)
        Me.Panel3.Location = New System.Drawing.Point(0, 574)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(627, 37)
        Me.Panel3.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Silver
        Me.GroupBox2.Location = New System.Drawing.Point(13, 340)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(604, 1)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'FormXLSWizardSwimLane
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(627, 611)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Picture1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSWizardSwimLane"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents Picture1 As PictureBox
    Friend WithEvents BTN_Back As Button
    Friend WithEvents BTN_MakeChart As Button
    Friend WithEvents BTN_LoadTemplate As Button
    Friend WithEvents BTN_SetUpCodes As Button
    Friend WithEvents BTNMoreSettings As Button
    Friend WithEvents TXTSwimDescription As TextBox
    Friend WithEvents BTN_Cancel As Button
    Friend WithEvents BTN_Next As Button
    Friend WithEvents CustomTypeLabel As Label
    Friend WithEvents CBcodedtype As ComboBox
    Friend WithEvents CurrentTemplate As Label
    Friend WithEvents CurrentTemplateLabel As Label
    Friend WithEvents KeepPersonalTemplate As CheckBox
    Friend WithEvents LBL_LaneLoad As Label
    Friend WithEvents CB_LaneLoad As ComboBox
    Friend WithEvents GroupBox5 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents UsedSymbologyLabel As Label
End Class
