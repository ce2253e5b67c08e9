<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardChartTitle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardChartTitle))
        Me.TBFromProject2 = New System.Windows.Forms.TextBox()
        Me.RBFromProject = New System.Windows.Forms.RadioButton()
        Me.TBFromProject1 = New System.Windows.Forms.TextBox()
        Me.RBEntered = New System.Windows.Forms.RadioButton()
        Me.TBtitle3override = New System.Windows.Forms.TextBox()
        Me.TBtitle2override = New System.Windows.Forms.TextBox()
        Me.TBtitle1override = New System.Windows.Forms.TextBox()
        Me.Picture3 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.WIZBACKBUTTON = New System.Windows.Forms.Button()
        Me.WIZNEXTBUTTON = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TBFromProject2
        '
        Me.TBFromProject2.AcceptsReturn = True
        Me.TBFromProject2.BackColor = System.Drawing.SystemColors.Window
        Me.TBFromProject2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBFromProject2.Enabled = False
        Me.TBFromProject2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBFromProject2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBFromProject2.Location = New System.Drawing.Point(24, 68)
        Me.TBFromProject2.MaxLength = 0
        Me.TBFromProject2.Name = "TBFromProject2"
        Me.TBFromProject2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBFromProject2.Size = New System.Drawing.Size(233, 21)
        Me.TBFromProject2.TabIndex = 2
        Me.TBFromProject2.Tag = "title1override"
        Me.ToolTip1.SetToolTip(Me.TBFromProject2, "The subject read from the Microsoft Project file.")
        '
        'RBFromProject
        '
        Me.RBFromProject.AutoSize = True
        Me.RBFromProject.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.RBFromProject.Location = New System.Drawing.Point(5, 8)
        Me.RBFromProject.Name = "RBFromProject"
        Me.RBFromProject.Size = New System.Drawing.Size(156, 22)
        Me.RBFromProject.TabIndex = 0
        Me.RBFromProject.TabStop = True
        Me.RBFromProject.Text = "Get title from Project"
        Me.RBFromProject.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.RBFromProject, "Use the title and subject recorded in the Microsoft Project file.")
        Me.RBFromProject.UseVisualStyleBackColor = True
        '
        'TBFromProject1
        '
        Me.TBFromProject1.AcceptsReturn = True
        Me.TBFromProject1.BackColor = System.Drawing.SystemColors.Window
        Me.TBFromProject1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBFromProject1.Enabled = False
        Me.TBFromProject1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBFromProject1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBFromProject1.Location = New System.Drawing.Point(24, 35)
        Me.TBFromProject1.MaxLength = 0
        Me.TBFromProject1.Name = "TBFromProject1"
        Me.TBFromProject1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBFromProject1.Size = New System.Drawing.Size(233, 21)
        Me.TBFromProject1.TabIndex = 1
        Me.TBFromProject1.Tag = "title1override"
        Me.ToolTip1.SetToolTip(Me.TBFromProject1, "The title read from the Microsoft Project file.")
        '
        'RBEntered
        '
        Me.RBEntered.AutoSize = True
        Me.RBEntered.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.RBEntered.Location = New System.Drawing.Point(11, 8)
        Me.RBEntered.Name = "RBEntered"
        Me.RBEntered.Size = New System.Drawing.Size(127, 22)
        Me.RBEntered.TabIndex = 0
        Me.RBEntered.TabStop = True
        Me.RBEntered.Text = "Enter a new title"
        Me.RBEntered.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.RBEntered, "Type your own title instead.")
        Me.RBEntered.UseVisualStyleBackColor = True
        '
        'TBtitle3override
        '
        Me.TBtitle3override.AcceptsReturn = True
        Me.TBtitle3override.BackColor = System.Drawing.SystemColors.Window
        Me.TBtitle3override.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBtitle3override.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBtitle3override.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBtitle3override.Location = New System.Drawing.Point(26, 99)
        Me.TBtitle3override.MaxLength = 0
        Me.TBtitle3override.Name = "TBtitle3override"
        Me.TBtitle3override.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBtitle3override.Size = New System.Drawing.Size(233, 21)
        Me.TBtitle3override.TabIndex = 3
        Me.TBtitle3override.Tag = "title3override"
        Me.ToolTip1.SetToolTip(Me.TBtitle3override, "An optional third line of the chart title.")
        '
        'TBtitle2override
        '
        Me.TBtitle2override.AcceptsReturn = True
        Me.TBtitle2override.BackColor = System.Drawing.SystemColors.Window
        Me.TBtitle2override.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBtitle2override.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBtitle2override.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBtitle2override.Location = New System.Drawing.Point(26, 68)
        Me.TBtitle2override.MaxLength = 0
        Me.TBtitle2override.Name = "TBtitle2override"
        Me.TBtitle2override.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBtitle2override.Size = New System.Drawing.Size(233, 21)
        Me.TBtitle2override.TabIndex = 2
        Me.TBtitle2override.Tag = "title2override"
        Me.ToolTip1.SetToolTip(Me.TBtitle2override, "An optional second line of the chart title.")
        '
        'TBtitle1override
        '
        Me.TBtitle1override.AcceptsReturn = True
        Me.TBtitle1override.BackColor = System.Drawing.SystemColors.Window
        Me.TBtitle1override.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBtitle1override.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBtitle1override.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBtitle1override.Location = New System.Drawing.Point(26, 35)
        Me.TBtitle1override.MaxLength = 0
        Me.TBtitle1override.Name = "TBtitle1override"
        Me.TBtitle1override.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBtitle1override.Size = New System.Drawing.Size(233, 21)
        Me.TBtitle1override.TabIndex = 1
        Me.TBtitle1override.Tag = "title1override"
        Me.ToolTip1.SetToolTip(Me.TBtitle1override, "The first line of the chart title.")
        '
        'Picture3
        '
        Me.Picture3.BackColor = System.Drawing.Color.White
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.ErrorImage = Nothing
        Me.Picture3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture3.Location = New System.Drawing.Point(90, 52)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(435, 280)
        Me.Picture3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture3.TabIndex = 2
        Me.Picture3.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label2.Location = New System.Drawing.Point(320, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(0, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.RBEntered)
        Me.GroupBox1.Controls.Add(Me.TBtitle3override)
        Me.GroupBox1.Controls.Add(Me.TBtitle2override)
        Me.GroupBox1.Controls.Add(Me.TBtitle1override)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 357)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(293, 135)
        Me.GroupBox1.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.TBFromProject2)
        Me.GroupBox2.Controls.Add(Me.TBFromProject1)
        Me.GroupBox2.Controls.Add(Me.RBFromProject)
        Me.GroupBox2.Location = New System.Drawing.Point(310, 357)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(300, 135)
        Me.GroupBox2.TabIndex = 4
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
        Me.Label6.Size = New System.Drawing.Size(122, 30)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Add a title"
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
        Me.Panel2.TabIndex = 6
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
        'FormWizardChartTitle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(621, 611)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Picture3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizardChartTitle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents TBFromProject2 As System.Windows.Forms.TextBox
    Friend WithEvents RBFromProject As System.Windows.Forms.RadioButton
    Public WithEvents TBFromProject1 As System.Windows.Forms.TextBox
    Friend WithEvents RBEntered As System.Windows.Forms.RadioButton
    Public WithEvents TBtitle3override As System.Windows.Forms.TextBox
    Public WithEvents TBtitle2override As System.Windows.Forms.TextBox
    Public WithEvents TBtitle1override As System.Windows.Forms.TextBox
    Public WithEvents Picture3 As System.Windows.Forms.PictureBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZBACKBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZNEXTBUTTON As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
End Class
