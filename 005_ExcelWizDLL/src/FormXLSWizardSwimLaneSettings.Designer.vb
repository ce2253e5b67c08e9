<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSWizardSwimLaneSettings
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
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BTNClose = New System.Windows.Forms.Button()
        Me.MinimizeRows = New System.Windows.Forms.CheckBox()
        Me.MilestonesRowLabel = New System.Windows.Forms.Label()
        Me.CBMilestonesRow = New System.Windows.Forms.ComboBox()
        Me.Symbologylabel = New System.Windows.Forms.Label()
        Me.CBsymbologyfield = New System.Windows.Forms.ComboBox()
        Me.ToolboxRowLabel = New System.Windows.Forms.Label()
        Me.CBToolboxrow = New System.Windows.Forms.ComboBox()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(300, 37)
        Me.Panel2.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(9, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 30)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "More settings"
        '
        'BTNClose
        '
        Me.BTNClose.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNClose.Location = New System.Drawing.Point(200, 195)
        Me.BTNClose.Name = "BTNClose"
        Me.BTNClose.Size = New System.Drawing.Size(88, 29)
        Me.BTNClose.TabIndex = 50
        Me.BTNClose.Text = "Close"
        Me.BTNClose.UseVisualStyleBackColor = True
        '
        'MinimizeRows
        '
        Me.MinimizeRows.AutoSize = True
        Me.MinimizeRows.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.MinimizeRows.Location = New System.Drawing.Point(20, 52)
        Me.MinimizeRows.Name = "MinimizeRows"
        Me.MinimizeRows.Size = New System.Drawing.Size(111, 21)
        Me.MinimizeRows.TabIndex = 24
        Me.MinimizeRows.Text = "Minimize rows"
        Me.ToolTip1.SetToolTip(Me.MinimizeRows, "Pack a code's bars onto shared rows where they do not overlap, so the chart is sh" & _
        "orter.")
        Me.MinimizeRows.UseVisualStyleBackColor = True
        '
        'MilestonesRowLabel
        '
        Me.MilestonesRowLabel.BackColor = System.Drawing.Color.Transparent
        Me.MilestonesRowLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.MilestonesRowLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MilestonesRowLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MilestonesRowLabel.Location = New System.Drawing.Point(20, 90)
        Me.MilestonesRowLabel.Name = "MilestonesRowLabel"
        Me.MilestonesRowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MilestonesRowLabel.Size = New System.Drawing.Size(104, 19)
        Me.MilestonesRowLabel.TabIndex = 12
        Me.MilestonesRowLabel.Text = "Milestones row"
        Me.MilestonesRowLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBMilestonesRow
        '
        Me.CBMilestonesRow.BackColor = System.Drawing.SystemColors.Window
        Me.CBMilestonesRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBMilestonesRow.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBMilestonesRow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBMilestonesRow.Items.AddRange(New Object() {"Number 1", "Number 2", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 20", "Outline Code 1", "Outline Code 2", "Outline Code 3", "Outline Code 4", "Outline Code 5", "Outline Code 6", "Outline Code 7", "Outline Code 8", "Outline Code 9", "Outline Code 10", "Text 1", "Text 2", "Text 3", "Text 4", "Text 5", "Text 6", "Text 7", "Text 8", "Text 9", "Text 10", "Text 11", "Text 12", "Text 13", "Text 14", "Text 15", "Text 16", "Text 17", "Text 18", "Text 19", "Text 20", "Text 21", "Text 22", "Text 23", "Text 24", "Text 25", "Text 26", "Text 27", "Text 28", "Text 29", "Text 30"})
        Me.CBMilestonesRow.Location = New System.Drawing.Point(130, 86)
        Me.CBMilestonesRow.Name = "CBMilestonesRow"
        Me.CBMilestonesRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBMilestonesRow.Size = New System.Drawing.Size(122, 25)
        Me.CBMilestonesRow.TabIndex = 13
        Me.CBMilestonesRow.Text = "Number 1"
        Me.ToolTip1.SetToolTip(Me.CBMilestonesRow, "The column holding the chart row each task is drawn on.")
        '
        'Symbologylabel
        '
        Me.Symbologylabel.BackColor = System.Drawing.Color.Transparent
        Me.Symbologylabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Symbologylabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbologylabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Symbologylabel.Location = New System.Drawing.Point(20, 124)
        Me.Symbologylabel.Name = "Symbologylabel"
        Me.Symbologylabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Symbologylabel.Size = New System.Drawing.Size(92, 18)
        Me.Symbologylabel.TabIndex = 16
        Me.Symbologylabel.Text = "Symbology"
        Me.Symbologylabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBsymbologyfield
        '
        Me.CBsymbologyfield.BackColor = System.Drawing.SystemColors.Window
        Me.CBsymbologyfield.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBsymbologyfield.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBsymbologyfield.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBsymbologyfield.Items.AddRange(New Object() {"Number 1", "Number 2", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 20", "Outline Code 1", "Outline Code 2", "Outline Code 3", "Outline Code 4", "Outline Code 5", "Outline Code 6", "Outline Code 7", "Outline Code 8", "Outline Code 9", "Outline Code 10", "Text 1", "Text 2", "Text 3", "Text 4", "Text 5", "Text 6", "Text 7", "Text 8", "Text 9", "Text 10", "Text 11", "Text 12", "Text 13", "Text 14", "Text 15", "Text 16", "Text 17", "Text 18", "Text 19", "Text 20", "Text 21", "Text 22", "Text 23", "Text 24", "Text 25", "Text 26", "Text 27", "Text 28", "Text 29", "Text 30"})
        Me.CBsymbologyfield.Location = New System.Drawing.Point(130, 120)
        Me.CBsymbologyfield.Name = "CBsymbologyfield"
        Me.CBsymbologyfield.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBsymbologyfield.Size = New System.Drawing.Size(122, 25)
        Me.CBsymbologyfield.TabIndex = 17
        Me.CBsymbologyfield.Text = "Number 2"
        Me.ToolTip1.SetToolTip(Me.CBsymbologyfield, "The column holding the symbology number for each task.")
        '
        'ToolboxRowLabel
        '
        Me.ToolboxRowLabel.BackColor = System.Drawing.Color.Transparent
        Me.ToolboxRowLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolboxRowLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolboxRowLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolboxRowLabel.Location = New System.Drawing.Point(20, 158)
        Me.ToolboxRowLabel.Name = "ToolboxRowLabel"
        Me.ToolboxRowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolboxRowLabel.Size = New System.Drawing.Size(89, 18)
        Me.ToolboxRowLabel.TabIndex = 19
        Me.ToolboxRowLabel.Text = "Toolbox row"
        Me.ToolboxRowLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBToolboxrow
        '
        Me.CBToolboxrow.BackColor = System.Drawing.SystemColors.Window
        Me.CBToolboxrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBToolboxrow.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBToolboxrow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBToolboxrow.Items.AddRange(New Object() {"Number 1", "Number 2", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 20", "Outline Code 1", "Outline Code 2", "Outline Code 3", "Outline Code 4", "Outline Code 5", "Outline Code 6", "Outline Code 7", "Outline Code 8", "Outline Code 9", "Outline Code 10", "Text 1", "Text 2", "Text 3", "Text 4", "Text 5", "Text 6", "Text 7", "Text 8", "Text 9", "Text 10", "Text 11", "Text 12", "Text 13", "Text 14", "Text 15", "Text 16", "Text 17", "Text 18", "Text 19", "Text 20", "Text 21", "Text 22", "Text 23", "Text 24", "Text 25", "Text 26", "Text 27", "Text 28", "Text 29", "Text 30"})
        Me.CBToolboxrow.Location = New System.Drawing.Point(130, 154)
        Me.CBToolboxrow.Name = "CBToolboxrow"
        Me.CBToolboxrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBToolboxrow.Size = New System.Drawing.Size(122, 25)
        Me.CBToolboxrow.TabIndex = 20
        Me.CBToolboxrow.Text = "Number 3"
        Me.ToolTip1.SetToolTip(Me.CBToolboxrow, "The column holding the toolbox row number for each task.")
        '
        'FormXLSWizardSwimLaneSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(300, 238)
        Me.Controls.Add(Me.MinimizeRows)
        Me.Controls.Add(Me.MilestonesRowLabel)
        Me.Controls.Add(Me.CBMilestonesRow)
        Me.Controls.Add(Me.Symbologylabel)
        Me.Controls.Add(Me.CBsymbologyfield)
        Me.Controls.Add(Me.ToolboxRowLabel)
        Me.Controls.Add(Me.CBToolboxrow)
        Me.Controls.Add(Me.BTNClose)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSWizardSwimLaneSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "More settings"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents BTNClose As Button
    Friend WithEvents MinimizeRows As CheckBox
    Public WithEvents MilestonesRowLabel As Label
    Public WithEvents CBMilestonesRow As ComboBox
    Public WithEvents Symbologylabel As Label
    Public WithEvents CBsymbologyfield As ComboBox
    Public WithEvents ToolboxRowLabel As Label
    Public WithEvents CBToolboxrow As ComboBox
End Class
