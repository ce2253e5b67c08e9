<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormWizardSwimLaneSettings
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
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BTNClose = New System.Windows.Forms.Button()
        Me.CHKbaseline = New System.Windows.Forms.CheckBox()
        Me.CHKMatchingColors = New System.Windows.Forms.CheckBox()
        Me.CHKShowSummary = New System.Windows.Forms.CheckBox()
        Me.MinimizeRows = New System.Windows.Forms.CheckBox()
        Me.MilestonesRowLabel = New System.Windows.Forms.Label()
        Me.CBMilestonesRow = New System.Windows.Forms.ComboBox()
        Me.Symbologylabel = New System.Windows.Forms.Label()
        Me.CBsymbologyfield = New System.Windows.Forms.ComboBox()
        Me.ToolboxRowLabel = New System.Windows.Forms.Label()
        Me.CBToolboxrow = New System.Windows.Forms.ComboBox()
        Me.StatusDateFieldLabel = New System.Windows.Forms.Label()
        Me.CBStatusDateField = New System.Windows.Forms.ComboBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(470, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(9, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 30)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "More settings"
        '
        'BTNClose
        '
        Me.BTNClose.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNClose.Location = New System.Drawing.Point(362, 205)
        Me.BTNClose.Name = "BTNClose"
        Me.BTNClose.Size = New System.Drawing.Size(88, 29)
        Me.BTNClose.TabIndex = 50
        Me.BTNClose.Text = "Close"
        Me.BTNClose.UseVisualStyleBackColor = True
        '
        'CHKbaseline
        '
        Me.CHKbaseline.BackColor = System.Drawing.Color.Transparent
        Me.CHKbaseline.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKbaseline.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKbaseline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKbaseline.Location = New System.Drawing.Point(20, 52)
        Me.CHKbaseline.Name = "CHKbaseline"
        Me.CHKbaseline.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKbaseline.Size = New System.Drawing.Size(102, 18)
        Me.CHKbaseline.TabIndex = 8
        Me.CHKbaseline.Text = "Baseline"
        Me.ToolTip1.SetToolTip(Me.CHKbaseline, "Choose to display the baseline, if one is available for the schedule.")
        Me.CHKbaseline.UseVisualStyleBackColor = False
        '
        'CHKMatchingColors
        '
        Me.CHKMatchingColors.BackColor = System.Drawing.Color.Transparent
        Me.CHKMatchingColors.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKMatchingColors.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKMatchingColors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKMatchingColors.Location = New System.Drawing.Point(20, 78)
        Me.CHKMatchingColors.Name = "CHKMatchingColors"
        Me.CHKMatchingColors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKMatchingColors.Size = New System.Drawing.Size(122, 18)
        Me.CHKMatchingColors.TabIndex = 11
        Me.CHKMatchingColors.Text = "Matching Colors"
        Me.ToolTip1.SetToolTip(Me.CHKMatchingColors, "Use matching colors for baseline and non-baseline dates for a single Microsoft Pr" &
        "oject task to make it easier to differentiate one task from another when multipl" &
        "e tasks are on the same row.")
        Me.CHKMatchingColors.UseVisualStyleBackColor = False
        '
        'CHKShowSummary
        '
        Me.CHKShowSummary.AutoSize = True
        Me.CHKShowSummary.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKShowSummary.Location = New System.Drawing.Point(20, 104)
        Me.CHKShowSummary.Name = "CHKShowSummary"
        Me.CHKShowSummary.Size = New System.Drawing.Size(77, 19)
        Me.CHKShowSummary.TabIndex = 19
        Me.CHKShowSummary.Text = "Summary"
        Me.ToolTip1.SetToolTip(Me.CHKShowSummary, "Add a summary bar.")
        Me.CHKShowSummary.UseVisualStyleBackColor = True
        '
        'MinimizeRows
        '
        Me.MinimizeRows.AutoSize = True
        Me.MinimizeRows.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MinimizeRows.Location = New System.Drawing.Point(20, 130)
        Me.MinimizeRows.Name = "MinimizeRows"
        Me.MinimizeRows.Size = New System.Drawing.Size(103, 19)
        Me.MinimizeRows.TabIndex = 24
        Me.MinimizeRows.Text = "Minimize rows"
        Me.ToolTip1.SetToolTip(Me.MinimizeRows, "Pack each code's non-overlapping bars onto the same row where they fit, to use fe" &
        "wer rows.")
        Me.MinimizeRows.UseVisualStyleBackColor = True
        '
        'MilestonesRowLabel
        '
        Me.MilestonesRowLabel.BackColor = System.Drawing.Color.Transparent
        Me.MilestonesRowLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.MilestonesRowLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MilestonesRowLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MilestonesRowLabel.Location = New System.Drawing.Point(200, 52)
        Me.MilestonesRowLabel.Name = "MilestonesRowLabel"
        Me.MilestonesRowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MilestonesRowLabel.Size = New System.Drawing.Size(68, 32)
        Me.MilestonesRowLabel.TabIndex = 2
        Me.MilestonesRowLabel.Text = "Milestones row"
        Me.MilestonesRowLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBMilestonesRow
        '
        Me.CBMilestonesRow.BackColor = System.Drawing.SystemColors.Window
        Me.CBMilestonesRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBMilestonesRow.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBMilestonesRow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBMilestonesRow.Items.AddRange(New Object() {"Number 1", "Number 2", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 20", "Outline Code 1", "Outline Code 2", "Outline Code 3", "Outline Code 4", "Outline Code 5", "Outline Code 6", "Outline Code 7", "Outline Code 8", "Outline Code 9", "Outline Code 10", "Text 1", "Text 2", "Text 3", "Text 4", "Text 5", "Text 6", "Text 7", "Text 8", "Text 9", "Text 10", "Text 11", "Text 12", "Text 13", "Text 14", "Text 15", "Text 16", "Text 17", "Text 18", "Text 19", "Text 20", "Text 21", "Text 22", "Text 23", "Text 24", "Text 25", "Text 26", "Text 27", "Text 28", "Text 29", "Text 30"})
        Me.CBMilestonesRow.Location = New System.Drawing.Point(300, 50)
        Me.CBMilestonesRow.Name = "CBMilestonesRow"
        Me.CBMilestonesRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBMilestonesRow.Size = New System.Drawing.Size(108, 23)
        Me.CBMilestonesRow.TabIndex = 3
        Me.CBMilestonesRow.Text = "Number 1"
        Me.ToolTip1.SetToolTip(Me.CBMilestonesRow, "The Microsoft Project field which " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "indicates the row on the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Milestones Professional sched" &
        "ule.")
        '
        'Symbologylabel
        '
        Me.Symbologylabel.BackColor = System.Drawing.Color.Transparent
        Me.Symbologylabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Symbologylabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbologylabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Symbologylabel.Location = New System.Drawing.Point(200, 88)
        Me.Symbologylabel.Name = "Symbologylabel"
        Me.Symbologylabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Symbologylabel.Size = New System.Drawing.Size(72, 18)
        Me.Symbologylabel.TabIndex = 9
        Me.Symbologylabel.Text = "Sym type"
        Me.Symbologylabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBsymbologyfield
        '
        Me.CBsymbologyfield.BackColor = System.Drawing.SystemColors.Window
        Me.CBsymbologyfield.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBsymbologyfield.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBsymbologyfield.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBsymbologyfield.Items.AddRange(New Object() {"Number 1", "Number 2", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 20", "Outline Code 1", "Outline Code 2", "Outline Code 3", "Outline Code 4", "Outline Code 5", "Outline Code 6", "Outline Code 7", "Outline Code 8", "Outline Code 9", "Outline Code 10", "Text 1", "Text 2", "Text 3", "Text 4", "Text 5", "Text 6", "Text 7", "Text 8", "Text 9", "Text 10", "Text 11", "Text 12", "Text 13", "Text 14", "Text 15", "Text 16", "Text 17", "Text 18", "Text 19", "Text 20", "Text 21", "Text 22", "Text 23", "Text 24", "Text 25", "Text 26", "Text 27", "Text 28", "Text 29", "Text 30"})
        Me.CBsymbologyfield.Location = New System.Drawing.Point(300, 86)
        Me.CBsymbologyfield.Name = "CBsymbologyfield"
        Me.CBsymbologyfield.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBsymbologyfield.Size = New System.Drawing.Size(108, 23)
        Me.CBsymbologyfield.TabIndex = 10
        Me.CBsymbologyfield.Text = "Number 2"
        Me.ToolTip1.SetToolTip(Me.CBsymbologyfield, "The Microsoft Project field which " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "indicates which dates should be " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "shown for each task.")
        '
        'ToolboxRowLabel
        '
        Me.ToolboxRowLabel.BackColor = System.Drawing.Color.Transparent
        Me.ToolboxRowLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolboxRowLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolboxRowLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolboxRowLabel.Location = New System.Drawing.Point(200, 124)
        Me.ToolboxRowLabel.Name = "ToolboxRowLabel"
        Me.ToolboxRowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolboxRowLabel.Size = New System.Drawing.Size(72, 18)
        Me.ToolboxRowLabel.TabIndex = 17
        Me.ToolboxRowLabel.Text = "Toolbox"
        Me.ToolboxRowLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBToolboxrow
        '
        Me.CBToolboxrow.BackColor = System.Drawing.SystemColors.Window
        Me.CBToolboxrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBToolboxrow.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBToolboxrow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBToolboxrow.Items.AddRange(New Object() {"Number 1", "Number 2", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 20", "Outline Code 1", "Outline Code 2", "Outline Code 3", "Outline Code 4", "Outline Code 5", "Outline Code 6", "Outline Code 7", "Outline Code 8", "Outline Code 9", "Outline Code 10", "Text 1", "Text 2", "Text 3", "Text 4", "Text 5", "Text 6", "Text 7", "Text 8", "Text 9", "Text 10", "Text 11", "Text 12", "Text 13", "Text 14", "Text 15", "Text 16", "Text 17", "Text 18", "Text 19", "Text 20", "Text 21", "Text 22", "Text 23", "Text 24", "Text 25", "Text 26", "Text 27", "Text 28", "Text 29", "Text 30"})
        Me.CBToolboxrow.Location = New System.Drawing.Point(300, 122)
        Me.CBToolboxrow.Name = "CBToolboxrow"
        Me.CBToolboxrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBToolboxrow.Size = New System.Drawing.Size(108, 23)
        Me.CBToolboxrow.TabIndex = 18
        Me.CBToolboxrow.Text = "Number 3"
        Me.ToolTip1.SetToolTip(Me.CBToolboxrow, "The field used to indicate the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Milestones toolbox row.")
        '
        'StatusDateFieldLabel
        '
        Me.StatusDateFieldLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusDateFieldLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusDateFieldLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusDateFieldLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StatusDateFieldLabel.Location = New System.Drawing.Point(200, 160)
        Me.StatusDateFieldLabel.Name = "StatusDateFieldLabel"
        Me.StatusDateFieldLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusDateFieldLabel.Size = New System.Drawing.Size(72, 18)
        Me.StatusDateFieldLabel.TabIndex = 22
        Me.StatusDateFieldLabel.Text = "Status field"
        Me.StatusDateFieldLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBStatusDateField
        '
        Me.CBStatusDateField.BackColor = System.Drawing.SystemColors.Window
        Me.CBStatusDateField.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStatusDateField.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBStatusDateField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStatusDateField.Items.AddRange(New Object() {"None", "% Complete", "% Work Complete", "Physical % Complete", "Number 1", "Number 2", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 20", "Date 1", "Date 2", "Date 3", "Date 4", "Date 5", "Date 6", "Date 7", "Date 8", "Date 9", "Date 10", "Finish 1", "Finish 2", "Finish 3", "Finish 4", "Finish 5", "Finish 6", "Finish 7", "Finish 8", "Finish 9", "Finish 10"})
        Me.CBStatusDateField.Location = New System.Drawing.Point(300, 158)
        Me.CBStatusDateField.Name = "CBStatusDateField"
        Me.CBStatusDateField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStatusDateField.Size = New System.Drawing.Size(109, 23)
        Me.CBStatusDateField.TabIndex = 23
        Me.CBStatusDateField.Text = "% Complete"
        Me.ToolTip1.SetToolTip(Me.CBStatusDateField, "Status field - used to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "shade tasks and milestones")
        '
        'FormWizardSwimLaneSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(470, 250)
        Me.Controls.Add(Me.CHKbaseline)
        Me.Controls.Add(Me.CHKMatchingColors)
        Me.Controls.Add(Me.CHKShowSummary)
        Me.Controls.Add(Me.MinimizeRows)
        Me.Controls.Add(Me.MilestonesRowLabel)
        Me.Controls.Add(Me.CBMilestonesRow)
        Me.Controls.Add(Me.Symbologylabel)
        Me.Controls.Add(Me.CBsymbologyfield)
        Me.Controls.Add(Me.ToolboxRowLabel)
        Me.Controls.Add(Me.CBToolboxrow)
        Me.Controls.Add(Me.StatusDateFieldLabel)
        Me.Controls.Add(Me.CBStatusDateField)
        Me.Controls.Add(Me.BTNClose)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizardSwimLaneSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "More settings"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents ToolTip1 As ToolTip
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents BTNClose As Button
    Public WithEvents CHKbaseline As CheckBox
    Public WithEvents CHKMatchingColors As CheckBox
    Friend WithEvents CHKShowSummary As CheckBox
    Friend WithEvents MinimizeRows As CheckBox
    Public WithEvents MilestonesRowLabel As Label
    Public WithEvents CBMilestonesRow As ComboBox
    Public WithEvents Symbologylabel As Label
    Public WithEvents CBsymbologyfield As ComboBox
    Public WithEvents ToolboxRowLabel As Label
    Public WithEvents CBToolboxrow As ComboBox
    Public WithEvents StatusDateFieldLabel As Label
    Public WithEvents CBStatusDateField As ComboBox
End Class
