<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSMainWindow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSMainWindow))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TXT_Wizard = New System.Windows.Forms.Label()
        Me.BTN_Wizard = New System.Windows.Forms.Button()
        Me.TXT_Swim = New System.Windows.Forms.Label()
        Me.BTN_Swim = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.CB_Profiles = New System.Windows.Forms.ComboBox()
        Me.BTN_SaveSettings = New System.Windows.Forms.Button()
        Me.BTN_DeleteSettings = New System.Windows.Forms.Button()
        Me.LBL_AutoStatus = New System.Windows.Forms.Label()
        Me.BTN_AutoDetect = New System.Windows.Forms.Button()
        Me.LBL_MapSummary = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.BTNMakeChart = New System.Windows.Forms.Button()
        Me.ProfileStatus = New System.Windows.Forms.Label()
        Me.CHK_Mapping = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BTNBuiltin = New System.Windows.Forms.Button()
        Me.CurrentSheet = New System.Windows.Forms.ComboBox()
        Me.ExcelFileName = New System.Windows.Forms.Label()
        Me.Filenamelabel = New System.Windows.Forms.Label()
        Me.SheetLabel = New System.Windows.Forms.Label()
        Me.SelectedRangeOnly = New System.Windows.Forms.CheckBox()
        Me.CHK_VisibleRowsOnly = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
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
        'BTN_Wizard
        '
        Me.BTN_Wizard.BackColor = System.Drawing.Color.White
        Me.BTN_Wizard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BTN_Wizard.FlatAppearance.BorderSize = 0
        Me.BTN_Wizard.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.BTN_Wizard.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.BTN_Wizard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Wizard.Image = Global.ExcelWizDLL.My.Resources.Resources.wizard
        Me.BTN_Wizard.Location = New System.Drawing.Point(264, 6)
        Me.BTN_Wizard.Name = "BTN_Wizard"
        Me.BTN_Wizard.Size = New System.Drawing.Size(84, 72)
        Me.BTN_Wizard.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.BTN_Wizard, "Build a chart step by step, choosing symbology, columns and text as you go.")
        Me.BTN_Wizard.UseVisualStyleBackColor = False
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
        'BTN_Swim
        '
        Me.BTN_Swim.BackColor = System.Drawing.Color.White
        Me.BTN_Swim.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BTN_Swim.FlatAppearance.BorderSize = 0
        Me.BTN_Swim.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.BTN_Swim.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.BTN_Swim.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Swim.Image = Global.ExcelWizDLL.My.Resources.Resources.swimlane
        Me.BTN_Swim.Location = New System.Drawing.Point(470, 6)
        Me.BTN_Swim.Name = "BTN_Swim"
        Me.BTN_Swim.Size = New System.Drawing.Size(84, 72)
        Me.BTN_Swim.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.BTN_Swim, "Build a swim lane chart, with one lane per code found in a column.")
        Me.BTN_Swim.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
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
        'CB_Profiles
        '
        Me.CB_Profiles.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Profiles.FormattingEnabled = True
        Me.CB_Profiles.Location = New System.Drawing.Point(7, 25)
        Me.CB_Profiles.Name = "CB_Profiles"
        Me.CB_Profiles.Size = New System.Drawing.Size(268, 23)
        Me.CB_Profiles.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CB_Profiles, "A saved set of column mappings and chart settings.")
        '
        'BTN_SaveSettings
        '
        Me.BTN_SaveSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_SaveSettings.Location = New System.Drawing.Point(364, 22)
        Me.BTN_SaveSettings.Name = "BTN_SaveSettings"
        Me.BTN_SaveSettings.Size = New System.Drawing.Size(80, 26)
        Me.BTN_SaveSettings.TabIndex = 2
        Me.BTN_SaveSettings.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.BTN_SaveSettings, "Save the current mapping and settings under the profile name shown.")
        Me.BTN_SaveSettings.UseVisualStyleBackColor = True
        '
        'BTN_DeleteSettings
        '
        Me.BTN_DeleteSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_DeleteSettings.Location = New System.Drawing.Point(457, 22)
        Me.BTN_DeleteSettings.Name = "BTN_DeleteSettings"
        Me.BTN_DeleteSettings.Size = New System.Drawing.Size(80, 26)
        Me.BTN_DeleteSettings.TabIndex = 4
        Me.BTN_DeleteSettings.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.BTN_DeleteSettings, "Delete the selected profile.")
        Me.BTN_DeleteSettings.UseVisualStyleBackColor = True
        '
        'LBL_AutoStatus
        '
        Me.LBL_AutoStatus.AutoSize = True
        Me.LBL_AutoStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.LBL_AutoStatus.Location = New System.Drawing.Point(7, 52)
        Me.LBL_AutoStatus.Name = "LBL_AutoStatus"
        Me.LBL_AutoStatus.Size = New System.Drawing.Size(0, 15)
        Me.LBL_AutoStatus.TabIndex = 6
        '
        'BTN_AutoDetect
        '
        Me.BTN_AutoDetect.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_AutoDetect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_AutoDetect.ForeColor = System.Drawing.Color.Black
        Me.BTN_AutoDetect.Location = New System.Drawing.Point(85, 70)
        Me.BTN_AutoDetect.Name = "BTN_AutoDetect"
        Me.BTN_AutoDetect.Size = New System.Drawing.Size(254, 26)
        Me.BTN_AutoDetect.TabIndex = 10
        Me.BTN_AutoDetect.Text = "Map fields..."
        Me.ToolTip1.SetToolTip(Me.BTN_AutoDetect, "Work out which spreadsheet column holds each field from the headers, then show th" &
        "e map so it can be adjusted.")
        Me.BTN_AutoDetect.UseVisualStyleBackColor = False
        '
        'LBL_MapSummary
        '
        Me.LBL_MapSummary.AutoSize = True
        Me.LBL_MapSummary.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LBL_MapSummary.ForeColor = System.Drawing.Color.Black
        Me.LBL_MapSummary.Location = New System.Drawing.Point(86, 106)
        Me.LBL_MapSummary.Name = "LBL_MapSummary"
        Me.LBL_MapSummary.Size = New System.Drawing.Size(0, 15)
        Me.LBL_MapSummary.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.LBL_MapSummary, "What the current map covers. Red means a required field is not mapped.")
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.BTNMakeChart)
        Me.GroupBox1.Controls.Add(Me.ProfileStatus)
        Me.GroupBox1.Controls.Add(Me.BTN_DeleteSettings)
        Me.GroupBox1.Controls.Add(Me.BTN_SaveSettings)
        Me.GroupBox1.Controls.Add(Me.CHK_Mapping)
        Me.GroupBox1.Controls.Add(Me.CB_Profiles)
        Me.GroupBox1.Controls.Add(Me.LBL_AutoStatus)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 179)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(657, 72)
        Me.GroupBox1.TabIndex = 5
        '
        'BTNMakeChart
        '
        Me.BTNMakeChart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNMakeChart.Location = New System.Drawing.Point(560, 22)
        Me.BTNMakeChart.Name = "BTNMakeChart"
        Me.BTNMakeChart.Size = New System.Drawing.Size(80, 26)
        Me.BTNMakeChart.TabIndex = 5
        Me.BTNMakeChart.Text = "Make chart"
        Me.ToolTip1.SetToolTip(Me.BTNMakeChart, "Build the chart now from the current mapping, without going through the wizard.")
        Me.BTNMakeChart.UseVisualStyleBackColor = True
        '
        'ProfileStatus
        '
        Me.ProfileStatus.AutoSize = True
        Me.ProfileStatus.Location = New System.Drawing.Point(6, 3)
        Me.ProfileStatus.Name = "ProfileStatus"
        Me.ProfileStatus.Size = New System.Drawing.Size(99, 15)
        Me.ProfileStatus.TabIndex = 0
        Me.ProfileStatus.Text = "No profile loaded"
        '
        'CHK_Mapping
        '
        Me.CHK_Mapping.AutoSize = True
        Me.CHK_Mapping.Checked = True
        Me.CHK_Mapping.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_Mapping.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHK_Mapping.Location = New System.Drawing.Point(281, 27)
        Me.CHK_Mapping.Name = "CHK_Mapping"
        Me.CHK_Mapping.Size = New System.Drawing.Size(74, 19)
        Me.CHK_Mapping.TabIndex = 2
        Me.CHK_Mapping.Text = "Mapping"
        Me.ToolTip1.SetToolTip(Me.CHK_Mapping, "Ticked: a profile loads its field mapping along with its chart and code settings." &
        " Clear: only the chart and code settings are loaded, and the fields stay as they" &
        " are mapped now.")
        Me.CHK_Mapping.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.BTNBuiltin)
        Me.GroupBox4.Controls.Add(Me.TXT_Swim)
        Me.GroupBox4.Controls.Add(Me.BTN_Wizard)
        Me.GroupBox4.Controls.Add(Me.TXT_Wizard)
        Me.GroupBox4.Controls.Add(Me.BTN_Swim)
        Me.GroupBox4.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 251)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(657, 92)
        Me.GroupBox4.TabIndex = 6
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
        'BTNBuiltin
        '
        Me.BTNBuiltin.BackColor = System.Drawing.Color.White
        Me.BTNBuiltin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BTNBuiltin.FlatAppearance.BorderSize = 0
        Me.BTNBuiltin.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.BTNBuiltin.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.BTNBuiltin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNBuiltin.Image = Global.ExcelWizDLL.My.Resources.Resources.builtin
        Me.BTNBuiltin.Location = New System.Drawing.Point(35, 6)
        Me.BTNBuiltin.Name = "BTNBuiltin"
        Me.BTNBuiltin.Size = New System.Drawing.Size(84, 72)
        Me.BTNBuiltin.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.BTNBuiltin, "Start from one of the built-in chart types and adjust it.")
        Me.BTNBuiltin.UseVisualStyleBackColor = False
        '
        'CurrentSheet
        '
        Me.CurrentSheet.BackColor = System.Drawing.SystemColors.Window
        Me.CurrentSheet.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.CurrentSheet.FormattingEnabled = True
        Me.CurrentSheet.Location = New System.Drawing.Point(85, 41)
        Me.CurrentSheet.Name = "CurrentSheet"
        Me.CurrentSheet.Size = New System.Drawing.Size(254, 23)
        Me.CurrentSheet.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CurrentSheet, "The worksheet to read tasks from. Changing it re-reads the column names below.")
        '
        'ExcelFileName
        '
        Me.ExcelFileName.AutoSize = True
        Me.ExcelFileName.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ExcelFileName.Location = New System.Drawing.Point(82, 19)
        Me.ExcelFileName.Name = "ExcelFileName"
        Me.ExcelFileName.Size = New System.Drawing.Size(83, 15)
        Me.ExcelFileName.TabIndex = 1
        Me.ExcelFileName.Text = "ExcelFileName"
        '
        'Filenamelabel
        '
        Me.Filenamelabel.AutoSize = True
        Me.Filenamelabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Filenamelabel.Location = New System.Drawing.Point(19, 19)
        Me.Filenamelabel.Name = "Filenamelabel"
        Me.Filenamelabel.Size = New System.Drawing.Size(57, 15)
        Me.Filenamelabel.TabIndex = 0
        Me.Filenamelabel.Text = "Excel File:"
        '
        'SheetLabel
        '
        Me.SheetLabel.AutoSize = True
        Me.SheetLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.SheetLabel.Location = New System.Drawing.Point(33, 44)
        Me.SheetLabel.Name = "SheetLabel"
        Me.SheetLabel.Size = New System.Drawing.Size(39, 15)
        Me.SheetLabel.TabIndex = 2
        Me.SheetLabel.Text = "Sheet:"
        '
        'SelectedRangeOnly
        '
        Me.SelectedRangeOnly.AutoSize = True
        Me.SelectedRangeOnly.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.SelectedRangeOnly.Location = New System.Drawing.Point(361, 41)
        Me.SelectedRangeOnly.Name = "SelectedRangeOnly"
        Me.SelectedRangeOnly.Size = New System.Drawing.Size(129, 19)
        Me.SelectedRangeOnly.TabIndex = 4
        Me.SelectedRangeOnly.Text = "Selected range only"
        Me.ToolTip1.SetToolTip(Me.SelectedRangeOnly, "Use only the rows you have selected in Excel rather than the whole sheet.")
        Me.SelectedRangeOnly.UseVisualStyleBackColor = True
        '
        'CHK_VisibleRowsOnly
        '
        Me.CHK_VisibleRowsOnly.AutoSize = True
        Me.CHK_VisibleRowsOnly.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHK_VisibleRowsOnly.Location = New System.Drawing.Point(500, 41)
        Me.CHK_VisibleRowsOnly.Name = "CHK_VisibleRowsOnly"
        Me.CHK_VisibleRowsOnly.Size = New System.Drawing.Size(114, 19)
        Me.CHK_VisibleRowsOnly.TabIndex = 5
        Me.CHK_VisibleRowsOnly.Text = "Visible rows only"
        Me.ToolTip1.SetToolTip(Me.CHK_VisibleRowsOnly, "Leave out the rows Excel is hiding: filtered out, hidden, or in a collapsed group." &
        "")
        Me.CHK_VisibleRowsOnly.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.White
        Me.GroupBox6.Controls.Add(Me.CHK_VisibleRowsOnly)
        Me.GroupBox6.Controls.Add(Me.SelectedRangeOnly)
        Me.GroupBox6.Controls.Add(Me.CurrentSheet)
        Me.GroupBox6.Controls.Add(Me.SheetLabel)
        Me.GroupBox6.Controls.Add(Me.ExcelFileName)
        Me.GroupBox6.Controls.Add(Me.BTN_AutoDetect)
        Me.GroupBox6.Controls.Add(Me.Filenamelabel)
        Me.GroupBox6.Controls.Add(Me.LBL_MapSummary)
        Me.GroupBox6.Location = New System.Drawing.Point(13, 43)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(654, 130)
        Me.GroupBox6.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(681, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(298, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Create a presentation report"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 350)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(681, 37)
        Me.Panel2.TabIndex = 7
        '
        'FormXLSMainWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(685, 389)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSMainWindow"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TXT_Wizard As System.Windows.Forms.Label
    Friend WithEvents BTN_Wizard As System.Windows.Forms.Button
    Friend WithEvents TXT_Swim As System.Windows.Forms.Label
    Friend WithEvents BTN_Swim As System.Windows.Forms.Button
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents CB_Profiles As System.Windows.Forms.ComboBox
    Friend WithEvents BTN_SaveSettings As System.Windows.Forms.Button
    Friend WithEvents BTN_DeleteSettings As System.Windows.Forms.Button
    Friend WithEvents LBL_AutoStatus As System.Windows.Forms.Label
    Friend WithEvents BTN_AutoDetect As System.Windows.Forms.Button
    Friend WithEvents LBL_MapSummary As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.Panel
    Friend WithEvents CurrentSheet As System.Windows.Forms.ComboBox
    Friend WithEvents ExcelFileName As System.Windows.Forms.Label
    Friend WithEvents Filenamelabel As System.Windows.Forms.Label
    Friend WithEvents SheetLabel As System.Windows.Forms.Label
    Friend WithEvents SelectedRangeOnly As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_VisibleRowsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_Mapping As System.Windows.Forms.CheckBox
    Friend WithEvents ProfileStatus As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BTNMakeChart As System.Windows.Forms.Button
    Friend WithEvents BTNBuiltin As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
