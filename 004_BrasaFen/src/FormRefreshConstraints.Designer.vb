<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRefreshConstraints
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRefreshConstraints))
        Me.components = New System.ComponentModel.Container()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GRPConstraints = New System.Windows.Forms.Panel()
        Me.GRPConstraints_Heading = New System.Windows.Forms.Label()
        Me.GRPConstraints_Rule = New System.Windows.Forms.Panel()
        Me.ConstraintLabel1 = New System.Windows.Forms.Label()
        Me.CBConstraintField = New System.Windows.Forms.ComboBox()
        Me.Constraintlabel2 = New System.Windows.Forms.Label()
        Me.CBConstraintType = New System.Windows.Forms.ComboBox()
        Me.Constraintlabel3 = New System.Windows.Forms.Label()
        Me.CConstraintDateFieldDateField = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2.SuspendLayout
        Me.Panel1.SuspendLayout
        Me.GRPConstraints.SuspendLayout
        Me.SuspendLayout
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(-1, 196)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(505, 37)
        Me.Panel2.TabIndex = 9
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232,Byte),Integer), CType(CType(232,Byte),Integer), CType(CType(232,Byte),Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(200,Byte),Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(408, 5)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 1
        Me.WIZFINISHBUTTON.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Keep these choices for the refresh.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = false
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232,Byte),Integer), CType(CType(232,Byte),Integer), CType(CType(232,Byte),Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(200,Byte),Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(8, 5)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 0
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = false
        '
        'Label12
        '
        Me.Label12.AutoSize = true
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 14!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(120,Byte),Integer), CType(CType(215,Byte),Integer))
        Me.Label12.Location = New System.Drawing.Point(9, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(182, 25)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Symbol constraints"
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
        'GRPConstraints
        '
        Me.GRPConstraints.BackColor = System.Drawing.Color.White
        Me.GRPConstraints.Controls.Add(Me.GRPConstraints_Heading)
        Me.GRPConstraints.Controls.Add(Me.GRPConstraints_Rule)
        Me.GRPConstraints.Controls.Add(Me.ConstraintLabel1)
        Me.GRPConstraints.Controls.Add(Me.CBConstraintField)
        Me.GRPConstraints.Controls.Add(Me.Constraintlabel2)
        Me.GRPConstraints.Controls.Add(Me.CBConstraintType)
        Me.GRPConstraints.Controls.Add(Me.Constraintlabel3)
        Me.GRPConstraints.Controls.Add(Me.CConstraintDateFieldDateField)
        Me.GRPConstraints.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GRPConstraints.Location = New System.Drawing.Point(12, 44)
        Me.GRPConstraints.Name = "GRPConstraints"
        Me.GRPConstraints.Size = New System.Drawing.Size(477, 144)
        Me.GRPConstraints.TabIndex = 6
        '
        'GRPConstraints_Heading
        '
        Me.GRPConstraints_Heading.AutoSize = true
        Me.GRPConstraints_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GRPConstraints_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GRPConstraints_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(82,Byte),Integer), CType(CType(156,Byte),Integer))
        Me.GRPConstraints_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GRPConstraints_Heading.Name = "GRPConstraints_Heading"
        Me.GRPConstraints_Heading.Size = New System.Drawing.Size(265, 18)
        Me.GRPConstraints_Heading.TabIndex = 990
        Me.GRPConstraints_Heading.Text = "Put a constraint on the refreshed symbols"
        '
        'GRPConstraints_Rule
        '
        Me.GRPConstraints_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168,Byte),Integer), CType(CType(200,Byte),Integer), CType(CType(232,Byte),Integer))
        Me.GRPConstraints_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GRPConstraints_Rule.Name = "GRPConstraints_Rule"
        Me.GRPConstraints_Rule.Size = New System.Drawing.Size(469, 1)
        Me.GRPConstraints_Rule.TabIndex = 991
        '
        'ConstraintLabel1
        '
        Me.ConstraintLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ConstraintLabel1.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ConstraintLabel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.ConstraintLabel1.Location = New System.Drawing.Point(10, 36)
        Me.ConstraintLabel1.Name = "ConstraintLabel1"
        Me.ConstraintLabel1.Size = New System.Drawing.Size(150, 19)
        Me.ConstraintLabel1.TabIndex = 22
        Me.ConstraintLabel1.Text = "Constraint date field:"
        Me.ConstraintLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBConstraintField
        '
        Me.CBConstraintField.BackColor = System.Drawing.SystemColors.Window
        Me.CBConstraintField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBConstraintField.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CBConstraintField.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CBConstraintField.Items.AddRange(New Object() {"(None)", "Deadline", "Constraint Date", "Date 1", "Date 2", "Date 3", "Date 4", "Date 5", "Date 6", "Date 7", "Date 8", "Date 9", "Date 10"})
        Me.CBConstraintField.Location = New System.Drawing.Point(170, 33)
        Me.CBConstraintField.Name = "CBConstraintField"
        Me.CBConstraintField.Size = New System.Drawing.Size(200, 23)
        Me.CBConstraintField.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.CBConstraintField, "Usually (None). The Microsoft Project date field holding the date each symbol is"& _ 
        " constrained to; the constraint is put on the symbols the refresh moves.")
        '
        'Constraintlabel2
        '
        Me.Constraintlabel2.BackColor = System.Drawing.Color.Transparent
        Me.Constraintlabel2.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Constraintlabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.Constraintlabel2.Location = New System.Drawing.Point(10, 68)
        Me.Constraintlabel2.Name = "Constraintlabel2"
        Me.Constraintlabel2.Size = New System.Drawing.Size(150, 19)
        Me.Constraintlabel2.TabIndex = 24
        Me.Constraintlabel2.Text = "Constraint type:"
        Me.Constraintlabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBConstraintType
        '
        Me.CBConstraintType.BackColor = System.Drawing.SystemColors.Window
        Me.CBConstraintType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBConstraintType.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CBConstraintType.ForeColor = System.Drawing.Color.Black
        Me.CBConstraintType.Items.AddRange(New Object() {"(none)", "must be on this date", "no later than", "no earlier than", "lock to this date", "display notes on this date", "launch hyperlink on this date"})
        Me.CBConstraintType.Location = New System.Drawing.Point(170, 65)
        Me.CBConstraintType.Name = "CBConstraintType"
        Me.CBConstraintType.Size = New System.Drawing.Size(200, 23)
        Me.CBConstraintType.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.CBConstraintType, "The kind of constraint the symbols get.")
        '
        'Constraintlabel3
        '
        Me.Constraintlabel3.BackColor = System.Drawing.Color.Transparent
        Me.Constraintlabel3.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Constraintlabel3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.Constraintlabel3.Location = New System.Drawing.Point(10, 100)
        Me.Constraintlabel3.Name = "Constraintlabel3"
        Me.Constraintlabel3.Size = New System.Drawing.Size(150, 19)
        Me.Constraintlabel3.TabIndex = 26
        Me.Constraintlabel3.Text = "Add to symbols tagged:"
        Me.Constraintlabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CConstraintDateFieldDateField
        '
        Me.CConstraintDateFieldDateField.BackColor = System.Drawing.SystemColors.Window
        Me.CConstraintDateFieldDateField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CConstraintDateFieldDateField.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CConstraintDateFieldDateField.ForeColor = System.Drawing.Color.Black
        Me.CConstraintDateFieldDateField.Items.AddRange(New Object() {"All Date Fields", "Baseline Finish", "Baseline Start", "Created", "Deadline", "Early Finish", "Early Start", "Finish", "Late Finish", "Late Start", "Start", "Stop", "Baseline 1 Finish", "Baseline 2 Finish", "Baseline 3 Finish", "Baseline 4 Finish", "Baseline 5 Finish", "Baseline 6 Finish", "Baseline 7 Finish", "Baseline 8 Finish", "Baseline 9 Finish", "Baseline 10 Finish", "Baseline 1 Start", "Baseline 2 Start", "Baseline 3 Start", "Baseline 4 Start", "Baseline 5 Start", "Baseline 6 Start", "Baseline 7 Start", "Baseline 8 Start", "Baseline 9 Start", "Baseline 10 Start", "Finish 1", "Finish 2", "Finish 3", "Finish 4", "Finish 5", "Finish 6", "Finish 7", "Finish 8", "Finish 9", "Finish 10", "Start 1", "Start 2", "Start 3", "Start 4", "Start 5", "Start 6", "Start 7", "Start 8", "Start 9", "Start 10"})
        Me.CConstraintDateFieldDateField.Location = New System.Drawing.Point(170, 97)
        Me.CConstraintDateFieldDateField.Name = "CConstraintDateFieldDateField"
        Me.CConstraintDateFieldDateField.Size = New System.Drawing.Size(200, 23)
        Me.CConstraintDateFieldDateField.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.CConstraintDateFieldDateField, "Which symbols get the constraint: those tagged with this date field, or all of th"& _ 
        "em.")
        '
        'FormRefreshConstraints
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(504, 233)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GRPConstraints)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "FormRefreshConstraints"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Symbol constraints"
        Me.Panel2.ResumeLayout(false)
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.GRPConstraints.ResumeLayout(false)
        Me.GRPConstraints.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GRPConstraints As System.Windows.Forms.Panel
    Friend WithEvents GRPConstraints_Heading As System.Windows.Forms.Label
    Friend WithEvents GRPConstraints_Rule As System.Windows.Forms.Panel
    Friend WithEvents ConstraintLabel1 As System.Windows.Forms.Label
    Public WithEvents CBConstraintField As System.Windows.Forms.ComboBox
    Friend WithEvents Constraintlabel2 As System.Windows.Forms.Label
    Public WithEvents CBConstraintType As System.Windows.Forms.ComboBox
    Friend WithEvents Constraintlabel3 As System.Windows.Forms.Label
    Public WithEvents CConstraintDateFieldDateField As System.Windows.Forms.ComboBox
End Class
