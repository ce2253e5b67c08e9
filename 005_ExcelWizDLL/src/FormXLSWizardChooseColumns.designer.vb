<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSWizardChooseColumns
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSWizardChooseColumns))
        Me.CBcolumnright1 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnright5 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnright4 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnright3 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnright2 = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CBcolumnleft5 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnleft4 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnleft3 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnleft2 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnleft1 = New System.Windows.Forms.ComboBox()
        Me.BTN_MakeChart = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.WIZBACKBUTTON = New System.Windows.Forms.Button()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.BTN_Next = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CBcolumnright1
        '
        Me.CBcolumnright1.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnright1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnright1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnright1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnright1.Location = New System.Drawing.Point(326, 25)
        Me.CBcolumnright1.Name = "CBcolumnright1"
        Me.CBcolumnright1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnright1.Size = New System.Drawing.Size(241, 23)
        Me.CBcolumnright1.TabIndex = 3
        Me.CBcolumnright1.Tag = "columntype6"
        Me.CBcolumnright1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnright1, "The spreadsheet column to show in the first column right of the schedule.")
        '
        'CBcolumnright5
        '
        Me.CBcolumnright5.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnright5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnright5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnright5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnright5.Location = New System.Drawing.Point(326, 116)
        Me.CBcolumnright5.Name = "CBcolumnright5"
        Me.CBcolumnright5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnright5.Size = New System.Drawing.Size(241, 23)
        Me.CBcolumnright5.TabIndex = 11
        Me.CBcolumnright5.Tag = "cbcolumntype10"
        Me.CBcolumnright5.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnright5, "The spreadsheet column to show in the fifth column right of the schedule.")
        '
        'CBcolumnright4
        '
        Me.CBcolumnright4.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnright4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnright4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnright4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnright4.Location = New System.Drawing.Point(326, 93)
        Me.CBcolumnright4.Name = "CBcolumnright4"
        Me.CBcolumnright4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnright4.Size = New System.Drawing.Size(241, 23)
        Me.CBcolumnright4.TabIndex = 9
        Me.CBcolumnright4.Tag = "columntype9"
        Me.CBcolumnright4.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnright4, "The spreadsheet column to show in the fourth column right of the schedule.")
        '
        'CBcolumnright3
        '
        Me.CBcolumnright3.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnright3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnright3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnright3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnright3.Location = New System.Drawing.Point(326, 70)
        Me.CBcolumnright3.Name = "CBcolumnright3"
        Me.CBcolumnright3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnright3.Size = New System.Drawing.Size(241, 23)
        Me.CBcolumnright3.TabIndex = 7
        Me.CBcolumnright3.Tag = "columntype8"
        Me.CBcolumnright3.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnright3, "The spreadsheet column to show in the third column right of the schedule.")
        '
        'CBcolumnright2
        '
        Me.CBcolumnright2.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnright2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnright2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnright2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnright2.Location = New System.Drawing.Point(326, 47)
        Me.CBcolumnright2.Name = "CBcolumnright2"
        Me.CBcolumnright2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnright2.Size = New System.Drawing.Size(241, 23)
        Me.CBcolumnright2.TabIndex = 5
        Me.CBcolumnright2.Tag = "columntype7"
        Me.CBcolumnright2.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnright2, "The spreadsheet column to show in the second column right of the schedule.")
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CBcolumnright1)
        Me.GroupBox1.Controls.Add(Me.CBcolumnright5)
        Me.GroupBox1.Controls.Add(Me.CBcolumnleft5)
        Me.GroupBox1.Controls.Add(Me.CBcolumnright4)
        Me.GroupBox1.Controls.Add(Me.CBcolumnleft4)
        Me.GroupBox1.Controls.Add(Me.CBcolumnright3)
        Me.GroupBox1.Controls.Add(Me.CBcolumnleft3)
        Me.GroupBox1.Controls.Add(Me.CBcolumnright2)
        Me.GroupBox1.Controls.Add(Me.CBcolumnleft2)
        Me.GroupBox1.Controls.Add(Me.CBcolumnleft1)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 10.5!)
        Me.GroupBox1.Location = New System.Drawing.Point(23, 359)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(582, 179)
        Me.GroupBox1.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(322, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 18)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Right of schedule"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(11, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Left of schedule"
        '
        'CBcolumnleft5
        '
        Me.CBcolumnleft5.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnleft5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnleft5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnleft5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnleft5.Location = New System.Drawing.Point(15, 116)
        Me.CBcolumnleft5.Name = "CBcolumnleft5"
        Me.CBcolumnleft5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnleft5.Size = New System.Drawing.Size(241, 23)
        Me.CBcolumnleft5.TabIndex = 10
        Me.CBcolumnleft5.Tag = "columntype5"
        Me.CBcolumnleft5.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnleft5, "The spreadsheet column to show in the fifth column left of the schedule.")
        '
        'CBcolumnleft4
        '
        Me.CBcolumnleft4.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnleft4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnleft4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnleft4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnleft4.Location = New System.Drawing.Point(15, 93)
        Me.CBcolumnleft4.Name = "CBcolumnleft4"
        Me.CBcolumnleft4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnleft4.Size = New System.Drawing.Size(241, 23)
        Me.CBcolumnleft4.TabIndex = 8
        Me.CBcolumnleft4.Tag = "columntype4"
        Me.CBcolumnleft4.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnleft4, "The spreadsheet column to show in the fourth column left of the schedule.")
        '
        'CBcolumnleft3
        '
        Me.CBcolumnleft3.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnleft3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnleft3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnleft3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnleft3.Location = New System.Drawing.Point(15, 70)
        Me.CBcolumnleft3.Name = "CBcolumnleft3"
        Me.CBcolumnleft3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnleft3.Size = New System.Drawing.Size(241, 23)
        Me.CBcolumnleft3.TabIndex = 6
        Me.CBcolumnleft3.Tag = "columntype3"
        Me.CBcolumnleft3.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnleft3, "The spreadsheet column to show in the third column left of the schedule.")
        '
        'CBcolumnleft2
        '
        Me.CBcolumnleft2.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnleft2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnleft2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnleft2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnleft2.Location = New System.Drawing.Point(15, 47)
        Me.CBcolumnleft2.Name = "CBcolumnleft2"
        Me.CBcolumnleft2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnleft2.Size = New System.Drawing.Size(241, 23)
        Me.CBcolumnleft2.TabIndex = 4
        Me.CBcolumnleft2.Tag = "columntype2"
        Me.CBcolumnleft2.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnleft2, "The spreadsheet column to show in the second column left of the schedule.")
        '
        'CBcolumnleft1
        '
        Me.CBcolumnleft1.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnleft1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnleft1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnleft1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnleft1.Location = New System.Drawing.Point(15, 25)
        Me.CBcolumnleft1.Name = "CBcolumnleft1"
        Me.CBcolumnleft1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnleft1.Size = New System.Drawing.Size(241, 23)
        Me.CBcolumnleft1.TabIndex = 2
        Me.CBcolumnleft1.Tag = "columntype1"
        Me.CBcolumnleft1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnleft1, "The spreadsheet column to show in the first column left of the schedule.")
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
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(182, 1)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 2
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close the wizard without building a chart.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'WIZBACKBUTTON
        '
        Me.WIZBACKBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZBACKBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZBACKBUTTON.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.WIZBACKBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZBACKBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZBACKBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZBACKBUTTON.Location = New System.Drawing.Point(8, 1)
        Me.WIZBACKBUTTON.Name = "WIZBACKBUTTON"
        Me.WIZBACKBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZBACKBUTTON.TabIndex = 0
        Me.WIZBACKBUTTON.Text = "back"
        Me.ToolTip1.SetToolTip(Me.WIZBACKBUTTON, "Go back to the previous page.")
        Me.WIZBACKBUTTON.UseVisualStyleBackColor = False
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
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = False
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
        Me.ToolTip1.SetToolTip(Me.BTN_Next, "Go on to the next page.")
        Me.BTN_Next.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(627, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(9, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(183, 30)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Choose columns"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.BTN_Next)
        Me.Panel2.Controls.Add(Me.WIZBACKBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Controls.Add(Me.BTN_MakeChart)
        Me.Panel2.Location = New System.Drawing.Point(0, 574)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(627, 37)
        Me.Panel2.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Silver
        Me.GroupBox2.Location = New System.Drawing.Point(13, 340)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(604, 1)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        '
        'FormXLSWizardChooseColumns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(627, 611)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Picture1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSWizardChooseColumns"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CBcolumnright1 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnright5 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnright4 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnright3 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnright2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As Panel
    Public WithEvents CBcolumnleft5 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnleft4 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnleft3 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnleft2 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnleft1 As System.Windows.Forms.ComboBox
    Friend WithEvents BTN_MakeChart As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents WIZBACKBUTTON As Button
    Public WithEvents Picture1 As PictureBox
    Friend WithEvents BTN_Next As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents GroupBox2 As GroupBox
End Class
