<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardChooseColumns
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardChooseColumns))
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CBcolumnright1 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnright5 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnright4 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnright3 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnright2 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnleft5 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnleft4 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnleft3 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnleft2 = New System.Windows.Forms.ComboBox()
        Me.CBcolumnleft1 = New System.Windows.Forms.ComboBox()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.WIZBACKBUTTON = New System.Windows.Forms.Button()
        Me.WIZNEXTBUTTON = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.GroupBox1_Heading = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.GroupBox2_Heading = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Picture1.TabIndex = 2
        Me.Picture1.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'CBcolumnright1
        '
        Me.CBcolumnright1.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnright1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnright1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnright1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnright1.Location = New System.Drawing.Point(33, 28)
        Me.CBcolumnright1.Name = "CBcolumnright1"
        Me.CBcolumnright1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnright1.Size = New System.Drawing.Size(229, 21)
        Me.CBcolumnright1.TabIndex = 0
        Me.CBcolumnright1.Tag = "columntype6"
        Me.CBcolumnright1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnright1, "Choose a field.  If grayed out, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the column is reserved.")
        '
        'CBcolumnright5
        '
        Me.CBcolumnright5.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnright5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnright5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnright5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnright5.Location = New System.Drawing.Point(33, 153)
        Me.CBcolumnright5.Name = "CBcolumnright5"
        Me.CBcolumnright5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnright5.Size = New System.Drawing.Size(229, 21)
        Me.CBcolumnright5.TabIndex = 4
        Me.CBcolumnright5.Tag = "cbcolumntype10"
        Me.CBcolumnright5.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnright5, "Choose a field.  If grayed out, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the column is reserved.")
        '
        'CBcolumnright4
        '
        Me.CBcolumnright4.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnright4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnright4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnright4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnright4.Location = New System.Drawing.Point(33, 122)
        Me.CBcolumnright4.Name = "CBcolumnright4"
        Me.CBcolumnright4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnright4.Size = New System.Drawing.Size(229, 21)
        Me.CBcolumnright4.TabIndex = 3
        Me.CBcolumnright4.Tag = "columntype9"
        Me.CBcolumnright4.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnright4, "Choose a field.  If grayed out, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the column is reserved.")
        '
        'CBcolumnright3
        '
        Me.CBcolumnright3.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnright3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnright3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnright3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnright3.Location = New System.Drawing.Point(33, 91)
        Me.CBcolumnright3.Name = "CBcolumnright3"
        Me.CBcolumnright3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnright3.Size = New System.Drawing.Size(229, 21)
        Me.CBcolumnright3.TabIndex = 2
        Me.CBcolumnright3.Tag = "columntype8"
        Me.CBcolumnright3.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnright3, "Choose a field.  If grayed out, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the column is reserved.")
        '
        'CBcolumnright2
        '
        Me.CBcolumnright2.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnright2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnright2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnright2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnright2.Location = New System.Drawing.Point(33, 60)
        Me.CBcolumnright2.Name = "CBcolumnright2"
        Me.CBcolumnright2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnright2.Size = New System.Drawing.Size(229, 21)
        Me.CBcolumnright2.TabIndex = 1
        Me.CBcolumnright2.Tag = "columntype7"
        Me.CBcolumnright2.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnright2, "Choose a field.  If grayed out, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the column is reserved.")
        '
        'CBcolumnleft5
        '
        Me.CBcolumnleft5.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnleft5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnleft5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnleft5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnleft5.Location = New System.Drawing.Point(32, 151)
        Me.CBcolumnleft5.Name = "CBcolumnleft5"
        Me.CBcolumnleft5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnleft5.Size = New System.Drawing.Size(229, 21)
        Me.CBcolumnleft5.TabIndex = 4
        Me.CBcolumnleft5.Tag = "columntype5"
        Me.CBcolumnleft5.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnleft5, "Choose a field.  If grayed out, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the column is reserved.")
        '
        'CBcolumnleft4
        '
        Me.CBcolumnleft4.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnleft4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnleft4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnleft4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnleft4.Location = New System.Drawing.Point(32, 120)
        Me.CBcolumnleft4.Name = "CBcolumnleft4"
        Me.CBcolumnleft4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnleft4.Size = New System.Drawing.Size(229, 21)
        Me.CBcolumnleft4.TabIndex = 3
        Me.CBcolumnleft4.Tag = "columntype4"
        Me.CBcolumnleft4.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnleft4, "Choose a field.  If grayed out, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the column is reserved.")
        '
        'CBcolumnleft3
        '
        Me.CBcolumnleft3.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnleft3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnleft3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnleft3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnleft3.Location = New System.Drawing.Point(32, 89)
        Me.CBcolumnleft3.Name = "CBcolumnleft3"
        Me.CBcolumnleft3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnleft3.Size = New System.Drawing.Size(229, 21)
        Me.CBcolumnleft3.TabIndex = 2
        Me.CBcolumnleft3.Tag = "columntype3"
        Me.CBcolumnleft3.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnleft3, "Choose a field.  If grayed out, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the column is reserved.")
        '
        'CBcolumnleft2
        '
        Me.CBcolumnleft2.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnleft2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnleft2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnleft2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnleft2.Location = New System.Drawing.Point(32, 58)
        Me.CBcolumnleft2.Name = "CBcolumnleft2"
        Me.CBcolumnleft2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnleft2.Size = New System.Drawing.Size(229, 21)
        Me.CBcolumnleft2.TabIndex = 1
        Me.CBcolumnleft2.Tag = "columntype2"
        Me.CBcolumnleft2.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnleft2, "Choose a field.  If grayed out, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the column is reserved.")
        '
        'CBcolumnleft1
        '
        Me.CBcolumnleft1.BackColor = System.Drawing.SystemColors.Window
        Me.CBcolumnleft1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcolumnleft1.Enabled = False
        Me.CBcolumnleft1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBcolumnleft1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcolumnleft1.Location = New System.Drawing.Point(32, 28)
        Me.CBcolumnleft1.Name = "CBcolumnleft1"
        Me.CBcolumnleft1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcolumnleft1.Size = New System.Drawing.Size(229, 21)
        Me.CBcolumnleft1.TabIndex = 0
        Me.CBcolumnleft1.Tag = "columntype1"
        Me.CBcolumnleft1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcolumnleft1, "Choose a field.  If grayed out, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the column is reserved.")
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label3.Location = New System.Drawing.Point(301, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(0, 23)
        Me.Label3.TabIndex = 1
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CBcolumnleft5)
        Me.GroupBox1.Controls.Add(Me.CBcolumnleft4)
        Me.GroupBox1.Controls.Add(Me.CBcolumnleft3)
        Me.GroupBox1.Controls.Add(Me.CBcolumnleft2)
        Me.GroupBox1.Controls.Add(Me.CBcolumnleft1)
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Heading)
        Me.GroupBox1.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 359)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(290, 186)
        Me.GroupBox1.TabIndex = 3
        '
        'GroupBox1_Heading
        '
        Me.GroupBox1_Heading.AutoSize = True
        Me.GroupBox1_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox1_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox1_Heading.Name = "GroupBox1_Heading"
        Me.GroupBox1_Heading.Size = New System.Drawing.Size(61, 18)
        Me.GroupBox1_Heading.TabIndex = 990
        Me.GroupBox1_Heading.Text = "Left side"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.CBcolumnright1)
        Me.GroupBox2.Controls.Add(Me.CBcolumnright5)
        Me.GroupBox2.Controls.Add(Me.CBcolumnright4)
        Me.GroupBox2.Controls.Add(Me.CBcolumnright3)
        Me.GroupBox2.Controls.Add(Me.CBcolumnright2)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Heading)
        Me.GroupBox2.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GroupBox2.Location = New System.Drawing.Point(320, 359)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(290, 186)
        Me.GroupBox2.TabIndex = 4
        '
        'GroupBox2_Heading
        '
        Me.GroupBox2_Heading.AutoSize = True
        Me.GroupBox2_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox2_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox2_Heading.Name = "GroupBox2_Heading"
        Me.GroupBox2_Heading.Size = New System.Drawing.Size(69, 18)
        Me.GroupBox2_Heading.TabIndex = 990
        Me.GroupBox2_Heading.Text = "Right side"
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
        Me.Label6.Size = New System.Drawing.Size(171, 30)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Choose columns"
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
        Me.Panel2.TabIndex = 5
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
        'FormWizardChooseColumns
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
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Picture1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizardChooseColumns"
        Me.TopMost = True
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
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
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZBACKBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZNEXTBUTTON As System.Windows.Forms.Button
    Public WithEvents CBcolumnright1 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnright5 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnright4 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnright3 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnright2 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnleft5 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnleft4 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnleft3 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnleft2 As System.Windows.Forms.ComboBox
    Public WithEvents CBcolumnleft1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1_Heading As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2_Heading As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ToolTip2 As ToolTip
    Friend WithEvents GroupBox3 As GroupBox
End Class
