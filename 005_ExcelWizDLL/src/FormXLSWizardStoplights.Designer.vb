<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSWizardStoplights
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSWizardStoplights))
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.CBstoplightB = New System.Windows.Forms.ComboBox()
        Me.CBstoplightA = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TBColumnHeading = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2_Heading = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.Picture2 = New System.Windows.Forms.PictureBox()
        Me.PICStatusfield = New System.Windows.Forms.PictureBox()
        Me.RBCompareTwoNumberColumns = New System.Windows.Forms.RadioButton()
        Me.RBSingleNumber = New System.Windows.Forms.RadioButton()
        Me.CHKAddStoplightColumn = New System.Windows.Forms.CheckBox()
        Me.RBCompareTwoDateColumns = New System.Windows.Forms.RadioButton()
        Me.WIZNEXTBUTTON = New System.Windows.Forms.Button()
        Me.WIZBACKBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Picture6 = New System.Windows.Forms.PictureBox()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICStatusfield, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.Picture6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(9, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 21)
        Me.Label5.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(9, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(256, 30)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Add a stoplight column"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(627, 37)
        Me.Panel1.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.CBstoplightB)
        Me.GroupBox2.Controls.Add(Me.CBstoplightA)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TBColumnHeading)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Heading)
        Me.GroupBox2.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GroupBox2.Location = New System.Drawing.Point(346, 359)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(265, 187)
        Me.GroupBox2.TabIndex = 4
        '
        'CBstoplightB
        '
        Me.CBstoplightB.BackColor = System.Drawing.SystemColors.Window
        Me.CBstoplightB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBstoplightB.Enabled = False
        Me.CBstoplightB.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBstoplightB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBstoplightB.Location = New System.Drawing.Point(56, 63)
        Me.CBstoplightB.Name = "CBstoplightB"
        Me.CBstoplightB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBstoplightB.Size = New System.Drawing.Size(199, 23)
        Me.CBstoplightB.TabIndex = 3
        Me.CBstoplightB.Tag = "stoplight3"
        Me.ToolTip1.SetToolTip(Me.CBstoplightB, "The second column, compared with the first.")
        '
        'CBstoplightA
        '
        Me.CBstoplightA.BackColor = System.Drawing.SystemColors.Window
        Me.CBstoplightA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBstoplightA.Enabled = False
        Me.CBstoplightA.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBstoplightA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBstoplightA.Location = New System.Drawing.Point(56, 31)
        Me.CBstoplightA.Name = "CBstoplightA"
        Me.CBstoplightA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBstoplightA.Size = New System.Drawing.Size(199, 23)
        Me.CBstoplightA.TabIndex = 1
        Me.CBstoplightA.Tag = "stoplight2"
        Me.ToolTip1.SetToolTip(Me.CBstoplightA, "The first column the stoplight is judged on.")
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(18, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(31, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "B:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'TBColumnHeading
        '
        Me.TBColumnHeading.AcceptsReturn = True
        Me.TBColumnHeading.BackColor = System.Drawing.SystemColors.Window
        Me.TBColumnHeading.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBColumnHeading.Enabled = False
        Me.TBColumnHeading.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TBColumnHeading.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBColumnHeading.Location = New System.Drawing.Point(56, 95)
        Me.TBColumnHeading.MaxLength = 0
        Me.TBColumnHeading.Name = "TBColumnHeading"
        Me.TBColumnHeading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBColumnHeading.Size = New System.Drawing.Size(199, 23)
        Me.TBColumnHeading.TabIndex = 5
        Me.TBColumnHeading.Tag = "ganttstoplighttitle"
        Me.ToolTip1.SetToolTip(Me.TBColumnHeading, "The title, or heading for the stoplight column")
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(23, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(26, 23)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "A:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(41, 23)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Title:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'GroupBox2_Heading
        '
        Me.GroupBox2_Heading.AutoSize = True
        Me.GroupBox2_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox2_Heading.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox2_Heading.Name = "GroupBox2_Heading"
        Me.GroupBox2_Heading.Size = New System.Drawing.Size(45, 18)
        Me.GroupBox2_Heading.TabIndex = 990
        Me.GroupBox2_Heading.Text = "Fields"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Picture1)
        Me.GroupBox1.Controls.Add(Me.Picture2)
        Me.GroupBox1.Controls.Add(Me.PICStatusfield)
        Me.GroupBox1.Controls.Add(Me.RBCompareTwoNumberColumns)
        Me.GroupBox1.Controls.Add(Me.RBSingleNumber)
        Me.GroupBox1.Controls.Add(Me.CHKAddStoplightColumn)
        Me.GroupBox1.Controls.Add(Me.RBCompareTwoDateColumns)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 359)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(328, 187)
        Me.GroupBox1.TabIndex = 3
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Image = CType(resources.GetObject("Picture1.Image"), System.Drawing.Image)
        Me.Picture1.Location = New System.Drawing.Point(193, 37)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(121, 112)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = False
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture2.Image = CType(resources.GetObject("Picture2.Image"), System.Drawing.Image)
        Me.Picture2.Location = New System.Drawing.Point(193, 37)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(121, 112)
        Me.Picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Picture2.TabIndex = 2
        Me.Picture2.TabStop = False
        '
        'PICStatusfield
        '
        Me.PICStatusfield.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PICStatusfield.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PICStatusfield.Cursor = System.Windows.Forms.Cursors.Default
        Me.PICStatusfield.ErrorImage = Nothing
        Me.PICStatusfield.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PICStatusfield.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PICStatusfield.Image = CType(resources.GetObject("PICStatusfield.Image"), System.Drawing.Image)
        Me.PICStatusfield.Location = New System.Drawing.Point(193, 37)
        Me.PICStatusfield.Name = "PICStatusfield"
        Me.PICStatusfield.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PICStatusfield.Size = New System.Drawing.Size(121, 112)
        Me.PICStatusfield.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PICStatusfield.TabIndex = 3
        Me.PICStatusfield.TabStop = False
        '
        'RBCompareTwoNumberColumns
        '
        Me.RBCompareTwoNumberColumns.BackColor = System.Drawing.Color.Transparent
        Me.RBCompareTwoNumberColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.RBCompareTwoNumberColumns.Enabled = False
        Me.RBCompareTwoNumberColumns.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.RBCompareTwoNumberColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBCompareTwoNumberColumns.Location = New System.Drawing.Point(32, 86)
        Me.RBCompareTwoNumberColumns.Name = "RBCompareTwoNumberColumns"
        Me.RBCompareTwoNumberColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RBCompareTwoNumberColumns.Size = New System.Drawing.Size(155, 22)
        Me.RBCompareTwoNumberColumns.TabIndex = 5
        Me.RBCompareTwoNumberColumns.TabStop = True
        Me.RBCompareTwoNumberColumns.Tag = "stoplighttype"
        Me.RBCompareTwoNumberColumns.Text = "2 number columns"
        Me.ToolTip1.SetToolTip(Me.RBCompareTwoNumberColumns, "The stoplight column compares two number columns from the spreadsheet.")
        Me.RBCompareTwoNumberColumns.UseVisualStyleBackColor = False
        '
        'RBSingleNumber
        '
        Me.RBSingleNumber.BackColor = System.Drawing.Color.Transparent
        Me.RBSingleNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.RBSingleNumber.Enabled = False
        Me.RBSingleNumber.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.RBSingleNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBSingleNumber.Location = New System.Drawing.Point(32, 48)
        Me.RBSingleNumber.Name = "RBSingleNumber"
        Me.RBSingleNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RBSingleNumber.Size = New System.Drawing.Size(155, 22)
        Me.RBSingleNumber.TabIndex = 4
        Me.RBSingleNumber.TabStop = True
        Me.RBSingleNumber.Tag = "stoplighttype"
        Me.RBSingleNumber.Text = "1 number column"
        Me.ToolTip1.SetToolTip(Me.RBSingleNumber, "The stoplight column " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "will only consider one field.")
        Me.RBSingleNumber.UseVisualStyleBackColor = False
        '
        'CHKAddStoplightColumn
        '
        Me.CHKAddStoplightColumn.BackColor = System.Drawing.Color.Transparent
        Me.CHKAddStoplightColumn.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKAddStoplightColumn.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.CHKAddStoplightColumn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CHKAddStoplightColumn.Location = New System.Drawing.Point(17, 4)
        Me.CHKAddStoplightColumn.Name = "CHKAddStoplightColumn"
        Me.CHKAddStoplightColumn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKAddStoplightColumn.Size = New System.Drawing.Size(217, 27)
        Me.CHKAddStoplightColumn.TabIndex = 0
        Me.CHKAddStoplightColumn.Tag = "CHKAddStoplightColumn"
        Me.CHKAddStoplightColumn.Text = "Add Stoplight Column"
        Me.ToolTip1.SetToolTip(Me.CHKAddStoplightColumn, "Choose to add a stoplight column " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to the presentation schedule.")
        Me.CHKAddStoplightColumn.UseVisualStyleBackColor = False
        '
        'RBCompareTwoDateColumns
        '
        Me.RBCompareTwoDateColumns.BackColor = System.Drawing.Color.Transparent
        Me.RBCompareTwoDateColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.RBCompareTwoDateColumns.Enabled = False
        Me.RBCompareTwoDateColumns.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.RBCompareTwoDateColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBCompareTwoDateColumns.Location = New System.Drawing.Point(32, 127)
        Me.RBCompareTwoDateColumns.Name = "RBCompareTwoDateColumns"
        Me.RBCompareTwoDateColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RBCompareTwoDateColumns.Size = New System.Drawing.Size(155, 22)
        Me.RBCompareTwoDateColumns.TabIndex = 6
        Me.RBCompareTwoDateColumns.TabStop = True
        Me.RBCompareTwoDateColumns.Tag = "stoplighttype"
        Me.RBCompareTwoDateColumns.Text = "2 date columns"
        Me.ToolTip1.SetToolTip(Me.RBCompareTwoDateColumns, "The stoplight column compares two date columns from the spreadsheet.")
        Me.RBCompareTwoDateColumns.UseVisualStyleBackColor = False
        '
        'WIZNEXTBUTTON
        '
        Me.WIZNEXTBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZNEXTBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZNEXTBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZNEXTBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZNEXTBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZNEXTBUTTON.Location = New System.Drawing.Point(516, 1)
        Me.WIZNEXTBUTTON.Name = "WIZNEXTBUTTON"
        Me.WIZNEXTBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZNEXTBUTTON.TabIndex = 4
        Me.WIZNEXTBUTTON.Text = "next"
        Me.ToolTip1.SetToolTip(Me.WIZNEXTBUTTON, "Go on to the next page.")
        Me.WIZNEXTBUTTON.UseVisualStyleBackColor = False
        '
        'WIZBACKBUTTON
        '
        Me.WIZBACKBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZBACKBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZBACKBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZBACKBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZBACKBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZBACKBUTTON.Location = New System.Drawing.Point(21, 1)
        Me.WIZBACKBUTTON.Name = "WIZBACKBUTTON"
        Me.WIZBACKBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZBACKBUTTON.TabIndex = 1
        Me.WIZBACKBUTTON.Text = "back"
        Me.ToolTip1.SetToolTip(Me.WIZBACKBUTTON, "Go back to the previous page.")
        Me.WIZBACKBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(186, 1)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 2
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close the wizard without building a chart.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(351, 1)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 3
        Me.WIZFINISHBUTTON.Text = "make chart"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Build the chart now, using the settings on this page.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Calibri", 14.25!)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label4.Location = New System.Drawing.Point(153, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(0, 23)
        Me.Label4.TabIndex = 1
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.WIZNEXTBUTTON)
        Me.Panel2.Controls.Add(Me.WIZBACKBUTTON)
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 574)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(627, 37)
        Me.Panel2.TabIndex = 5
        '
        'Picture6
        '
        Me.Picture6.BackColor = System.Drawing.Color.White
        Me.Picture6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture6.Location = New System.Drawing.Point(90, 52)
        Me.Picture6.Name = "Picture6"
        Me.Picture6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture6.Size = New System.Drawing.Size(435, 280)
        Me.Picture6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture6.TabIndex = 2
        Me.Picture6.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Silver
        Me.GroupBox3.Location = New System.Drawing.Point(13, 340)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(604, 1)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        '
        'FormXLSWizardStoplights
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(627, 611)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Picture6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSWizardStoplights"
        Me.Text = "Add a stoplight column"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICStatusfield, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.Picture6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label5 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GroupBox2 As Panel
    Friend WithEvents GroupBox2_Heading As Label
    Public WithEvents CBstoplightB As ComboBox
	Public WithEvents ToolTip1 As ToolTip
	Public WithEvents CBstoplightA As ComboBox
	Public WithEvents Label1 As Label
	Public WithEvents TBColumnHeading As TextBox
	Public WithEvents Label6 As Label
	Public WithEvents Label2 As Label
	Friend WithEvents GroupBox1 As Panel
	Public WithEvents Picture1 As PictureBox
	Public WithEvents Picture2 As PictureBox
	Public WithEvents PICStatusfield As PictureBox
	Public WithEvents RBCompareTwoNumberColumns As RadioButton
	Public WithEvents RBSingleNumber As RadioButton
	Public WithEvents CHKAddStoplightColumn As CheckBox
	Public WithEvents RBCompareTwoDateColumns As RadioButton
	Friend WithEvents WIZNEXTBUTTON As Button
	Friend WithEvents WIZBACKBUTTON As Button
	Friend WithEvents WIZCANCELBUTTON As Button
	Friend WithEvents WIZFINISHBUTTON As Button
	Public WithEvents Label4 As Label
	Friend WithEvents Panel2 As Panel
	Public WithEvents Picture6 As PictureBox
	Friend WithEvents ToolTip2 As ToolTip
    Friend WithEvents GroupBox3 As GroupBox
End Class
