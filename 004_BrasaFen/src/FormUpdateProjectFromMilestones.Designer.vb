<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUpdateProjectFromMilestones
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormUpdateProjectFromMilestones))
        Me.CBRefreshwith = New System.Windows.Forms.ComboBox()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CBUpdateNote = New System.Windows.Forms.CheckBox()
        Me.RBUpdatewithfinishdate = New System.Windows.Forms.RadioButton()
        Me.RBUpdatewithStartDate = New System.Windows.Forms.RadioButton()
        Me.WIZUPDATEBUTTON = New System.Windows.Forms.Button()
        Me.WIZHELPBUTTON = New System.Windows.Forms.Button()
        Me.CBProjectFieldtoUpdate = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CBRefreshwith
        '
        Me.CBRefreshwith.BackColor = System.Drawing.SystemColors.Window
        Me.CBRefreshwith.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBRefreshwith.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBRefreshwith.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBRefreshwith.Items.AddRange(New Object() {"UniqueID", "WBS", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30"})
        Me.CBRefreshwith.Location = New System.Drawing.Point(40, 42)
        Me.CBRefreshwith.Name = "CBRefreshwith"
        Me.CBRefreshwith.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBRefreshwith.Size = New System.Drawing.Size(188, 21)
        Me.CBRefreshwith.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CBRefreshwith, "Select the identifier used when importing or tagging symbols. ")
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(12, 16)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(127, 23)
        Me._Label1_0.TabIndex = 0
        Me._Label1_0.Text = "Update Using:"
        Me.ToolTip1.SetToolTip(Me._Label1_0, "The identifier used when importing or tagging symbols.")
        '
        'CBUpdateNote
        '
        Me.CBUpdateNote.AutoSize = True
        Me.CBUpdateNote.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBUpdateNote.Location = New System.Drawing.Point(40, 208)
        Me.CBUpdateNote.Name = "CBUpdateNote"
        Me.CBUpdateNote.Size = New System.Drawing.Size(160, 19)
        Me.CBUpdateNote.TabIndex = 6
        Me.CBUpdateNote.Text = "Update Project note field "
        Me.ToolTip1.SetToolTip(Me.CBUpdateNote, "Also write each symbol's note into the Notes field of its Project task.")
        Me.CBUpdateNote.UseVisualStyleBackColor = True
        '
        'RBUpdatewithfinishdate
        '
        Me.RBUpdatewithfinishdate.AutoSize = True
        Me.RBUpdatewithfinishdate.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBUpdatewithfinishdate.Location = New System.Drawing.Point(40, 178)
        Me.RBUpdatewithfinishdate.Name = "RBUpdatewithfinishdate"
        Me.RBUpdatewithfinishdate.Size = New System.Drawing.Size(417, 19)
        Me.RBUpdatewithfinishdate.TabIndex = 5
        Me.RBUpdatewithfinishdate.TabStop = True
        Me.RBUpdatewithfinishdate.Text = "Update Project field with symbol text from symbol tagged with Finish Date"
        Me.ToolTip1.SetToolTip(Me.RBUpdatewithfinishdate, "Update Project field with symbol text from symbol tagged with Finish Date")
        Me.RBUpdatewithfinishdate.UseVisualStyleBackColor = True
        '
        'RBUpdatewithStartDate
        '
        Me.RBUpdatewithStartDate.AutoSize = True
        Me.RBUpdatewithStartDate.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBUpdatewithStartDate.Location = New System.Drawing.Point(40, 151)
        Me.RBUpdatewithStartDate.Name = "RBUpdatewithStartDate"
        Me.RBUpdatewithStartDate.Size = New System.Drawing.Size(410, 19)
        Me.RBUpdatewithStartDate.TabIndex = 4
        Me.RBUpdatewithStartDate.TabStop = True
        Me.RBUpdatewithStartDate.Text = "Update Project field with symbol text from symbol tagged with Start Date"
        Me.ToolTip1.SetToolTip(Me.RBUpdatewithStartDate, "Update Project field with symbol text from symbol tagged with Start Date")
        Me.RBUpdatewithStartDate.UseVisualStyleBackColor = True
        '
        'WIZUPDATEBUTTON
        '
        Me.WIZUPDATEBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZUPDATEBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZUPDATEBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZUPDATEBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZUPDATEBUTTON.Location = New System.Drawing.Point(384, 5)
        Me.WIZUPDATEBUTTON.Name = "WIZUPDATEBUTTON"
        Me.WIZUPDATEBUTTON.FlatStyle = FlatStyle.Flat
        Me.WIZUPDATEBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZUPDATEBUTTON.TabIndex = 2
        Me.WIZUPDATEBUTTON.Text = "update"
        Me.ToolTip1.SetToolTip(Me.WIZUPDATEBUTTON, "Write the Milestones dates back into Microsoft Project.")
        Me.WIZUPDATEBUTTON.UseVisualStyleBackColor = False
        '
        'WIZHELPBUTTON
        '
        Me.WIZHELPBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZHELPBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZHELPBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZHELPBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZHELPBUTTON.Location = New System.Drawing.Point(21, 5)
        Me.WIZHELPBUTTON.Name = "WIZHELPBUTTON"
        Me.WIZHELPBUTTON.FlatStyle = FlatStyle.Flat
        Me.WIZHELPBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZHELPBUTTON.TabIndex = 0
        Me.WIZHELPBUTTON.Text = "help"
        Me.ToolTip1.SetToolTip(Me.WIZHELPBUTTON, "Get help for this screen.")
        Me.WIZHELPBUTTON.UseVisualStyleBackColor = False
        '
        'CBProjectFieldtoUpdate
        '
        Me.CBProjectFieldtoUpdate.BackColor = System.Drawing.SystemColors.Window
        Me.CBProjectFieldtoUpdate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBProjectFieldtoUpdate.FormattingEnabled = True
        Me.CBProjectFieldtoUpdate.Items.AddRange(New Object() {"Name", "Note", "Text 1", "Text 2", "Text 3", "Text 4", "Text 5", "Text 6", "Text 7", "Text 8", "Text 9", "Text 10", "Text 11", "Text 12", "Text 13", "Text 14", "Text 15", "Text 16", "Text 17", "Text 18", "Text 19", "Text 20", "Text 21", "Text 22", "Text 23", "Text 24", "Text 25", "Text 26", "Text 27", "Text 28", "Text 29", "Text 30"})
        Me.CBProjectFieldtoUpdate.Location = New System.Drawing.Point(40, 113)
        Me.CBProjectFieldtoUpdate.Name = "CBProjectFieldtoUpdate"
        Me.CBProjectFieldtoUpdate.Size = New System.Drawing.Size(245, 21)
        Me.CBProjectFieldtoUpdate.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CBProjectFieldtoUpdate, "The Microsoft Project field to write to.")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label2.Location = New System.Drawing.Point(12, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Project Field to Update:"
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(203, 5)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.FlatStyle = FlatStyle.Flat
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 1
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(495, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(9, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(244, 21)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Update Project from Milestones"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me._Label1_0)
        Me.GroupBox1.Controls.Add(Me.CBProjectFieldtoUpdate)
        Me.GroupBox1.Controls.Add(Me.RBUpdatewithStartDate)
        Me.GroupBox1.Controls.Add(Me.RBUpdatewithfinishdate)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CBUpdateNote)
        Me.GroupBox1.Controls.Add(Me.CBRefreshwith)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(470, 262)
        Me.GroupBox1.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Controls.Add(Me.WIZHELPBUTTON)
        Me.Panel2.Controls.Add(Me.WIZUPDATEBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 310)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(495, 37)
        Me.Panel2.TabIndex = 2
        '
        'FormUpdateProjectFromMilestones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(493, 348)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormUpdateProjectFromMilestones"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents CBRefreshwith As System.Windows.Forms.ComboBox
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Friend WithEvents CBUpdateNote As System.Windows.Forms.CheckBox
    Friend WithEvents RBUpdatewithfinishdate As System.Windows.Forms.RadioButton
    Friend WithEvents RBUpdatewithStartDate As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CBProjectFieldtoUpdate As System.Windows.Forms.ComboBox
    Friend WithEvents WIZUPDATEBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZHELPBUTTON As System.Windows.Forms.Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ToolTip2 As ToolTip
End Class
