<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSCustomConstructChooseSymbol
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSCustomConstructChooseSymbol))
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CHKshowsymbolnote = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelLevel = New System.Windows.Forms.Label()
        Me.CBcustomsymbolnote = New System.Windows.Forms.ComboBox()
        Me.CHKSetPercentComplete = New System.Windows.Forms.CheckBox()
        Me.CBcustomSymbolText3 = New System.Windows.Forms.ComboBox()
        Me.CHKoverrideLevel = New System.Windows.Forms.CheckBox()
        Me.CBcustomSymbolText2 = New System.Windows.Forms.ComboBox()
        Me.LabelDateField = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UpDownOverrideLevel = New System.Windows.Forms.NumericUpDown()
        Me.CBcustomSymbolText1 = New System.Windows.Forms.ComboBox()
        Me.LabelOverride = New System.Windows.Forms.Label()
        Me.CBDateField = New System.Windows.Forms.ComboBox()
        Me.UpdownCustomSymbolShape = New System.Windows.Forms.NumericUpDown()
        Me.SymbolImage = New System.Windows.Forms.PictureBox()
        Me.LabelSymbolType = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.GroupBox1_Heading = New System.Windows.Forms.Label()
        Me.GroupBox1_Rule = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.GroupBox2_Heading = New System.Windows.Forms.Label()
        Me.GroupBox2_Rule = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.Panel()
        Me.CBFixedText = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TBLine1 = New System.Windows.Forms.TextBox()
        Me.GroupBox3_Heading = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.UpDownOverrideLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpdownCustomSymbolShape, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SymbolImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(363, 1)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 1
        Me.WIZFINISHBUTTON.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Keep this symbol's settings and go back.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(8, 1)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 0
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label9.Location = New System.Drawing.Point(48, 115)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 15)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Line 3:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label8.Location = New System.Drawing.Point(48, 81)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 15)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Line 2:"
        '
        'CHKshowsymbolnote
        '
        Me.CHKshowsymbolnote.AutoSize = True
        Me.CHKshowsymbolnote.BackColor = System.Drawing.Color.Transparent
        Me.CHKshowsymbolnote.Location = New System.Drawing.Point(96, 181)
        Me.CHKshowsymbolnote.Name = "CHKshowsymbolnote"
        Me.CHKshowsymbolnote.Size = New System.Drawing.Size(77, 17)
        Me.CHKshowsymbolnote.TabIndex = 11
        Me.CHKshowsymbolnote.Text = "Show note"
        Me.ToolTip1.SetToolTip(Me.CHKshowsymbolnote, "Print this symbol's note on the schedule rather than keeping it hidden.")
        Me.CHKshowsymbolnote.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label3.Location = New System.Drawing.Point(10, 147)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Symbol Note:"
        '
        'LabelLevel
        '
        Me.LabelLevel.AutoSize = True
        Me.LabelLevel.BackColor = System.Drawing.Color.Transparent
        Me.LabelLevel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LabelLevel.Location = New System.Drawing.Point(289, 62)
        Me.LabelLevel.Name = "LabelLevel"
        Me.LabelLevel.Size = New System.Drawing.Size(75, 15)
        Me.LabelLevel.TabIndex = 6
        Me.LabelLevel.Text = "Level: Center"
        '
        'CBcustomsymbolnote
        '
        Me.CBcustomsymbolnote.BackColor = System.Drawing.SystemColors.Window
        Me.CBcustomsymbolnote.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcustomsymbolnote.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBcustomsymbolnote.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcustomsymbolnote.Location = New System.Drawing.Point(96, 144)
        Me.CBcustomsymbolnote.Name = "CBcustomsymbolnote"
        Me.CBcustomsymbolnote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcustomsymbolnote.Size = New System.Drawing.Size(198, 23)
        Me.CBcustomsymbolnote.TabIndex = 10
        Me.CBcustomsymbolnote.Tag = "GanttOptionalSymbols1"
        Me.CBcustomsymbolnote.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcustomsymbolnote, "The column to attach as a note on this symbol.")
        '
        'CHKSetPercentComplete
        '
        Me.CHKSetPercentComplete.AutoSize = True
        Me.CHKSetPercentComplete.BackColor = System.Drawing.Color.Transparent
        Me.CHKSetPercentComplete.Location = New System.Drawing.Point(280, 30)
        Me.CHKSetPercentComplete.Name = "CHKSetPercentComplete"
        Me.CHKSetPercentComplete.Size = New System.Drawing.Size(100, 17)
        Me.CHKSetPercentComplete.TabIndex = 2
        Me.CHKSetPercentComplete.Text = "Set % Complete"
        Me.ToolTip1.SetToolTip(Me.CHKSetPercentComplete, "Fill this symbol's bar to the task's percent complete.")
        Me.CHKSetPercentComplete.UseVisualStyleBackColor = False
        '
        'CBcustomSymbolText3
        '
        Me.CBcustomSymbolText3.BackColor = System.Drawing.SystemColors.Window
        Me.CBcustomSymbolText3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcustomSymbolText3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBcustomSymbolText3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcustomSymbolText3.Location = New System.Drawing.Point(96, 112)
        Me.CBcustomSymbolText3.Name = "CBcustomSymbolText3"
        Me.CBcustomSymbolText3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcustomSymbolText3.Size = New System.Drawing.Size(198, 23)
        Me.CBcustomSymbolText3.TabIndex = 8
        Me.CBcustomSymbolText3.Tag = ""
        Me.CBcustomSymbolText3.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcustomSymbolText3, "The column to print as the third line of text beside this symbol.")
        '
        'CHKoverrideLevel
        '
        Me.CHKoverrideLevel.AutoSize = True
        Me.CHKoverrideLevel.BackColor = System.Drawing.Color.Transparent
        Me.CHKoverrideLevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CHKoverrideLevel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKoverrideLevel.Location = New System.Drawing.Point(147, 36)
        Me.CHKoverrideLevel.Name = "CHKoverrideLevel"
        Me.CHKoverrideLevel.Size = New System.Drawing.Size(136, 19)
        Me.CHKoverrideLevel.TabIndex = 3
        Me.CHKoverrideLevel.Text = "Override vertical level"
        Me.ToolTip1.SetToolTip(Me.CHKoverrideLevel, "Place this symbol at a fixed vertical level instead of letting Milestones stack i" & _
        "t.")
        Me.CHKoverrideLevel.UseVisualStyleBackColor = False
        '
        'CBcustomSymbolText2
        '
        Me.CBcustomSymbolText2.BackColor = System.Drawing.SystemColors.Window
        Me.CBcustomSymbolText2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcustomSymbolText2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBcustomSymbolText2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcustomSymbolText2.Location = New System.Drawing.Point(96, 78)
        Me.CBcustomSymbolText2.Name = "CBcustomSymbolText2"
        Me.CBcustomSymbolText2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcustomSymbolText2.Size = New System.Drawing.Size(198, 23)
        Me.CBcustomSymbolText2.TabIndex = 6
        Me.CBcustomSymbolText2.Tag = ""
        Me.CBcustomSymbolText2.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcustomSymbolText2, "The column to print as the second line of text beside this symbol.")
        '
        'LabelDateField
        '
        Me.LabelDateField.AutoSize = True
        Me.LabelDateField.BackColor = System.Drawing.Color.Transparent
        Me.LabelDateField.Location = New System.Drawing.Point(6, 34)
        Me.LabelDateField.Name = "LabelDateField"
        Me.LabelDateField.Size = New System.Drawing.Size(58, 13)
        Me.LabelDateField.TabIndex = 0
        Me.LabelDateField.Text = "Date Field:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label4.Location = New System.Drawing.Point(48, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 15)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Line 1:"
        '
        'UpDownOverrideLevel
        '
        Me.UpDownOverrideLevel.Location = New System.Drawing.Point(292, 36)
        Me.UpDownOverrideLevel.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.UpDownOverrideLevel.Minimum = New Decimal(New Integer() {5, 0, 0, -2147483648})
        Me.UpDownOverrideLevel.Name = "UpDownOverrideLevel"
        Me.UpDownOverrideLevel.Size = New System.Drawing.Size(47, 20)
        Me.UpDownOverrideLevel.TabIndex = 4
        Me.UpDownOverrideLevel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.UpDownOverrideLevel, "The vertical level to place this symbol at.")
        Me.UpDownOverrideLevel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CBcustomSymbolText1
        '
        Me.CBcustomSymbolText1.BackColor = System.Drawing.SystemColors.Window
        Me.CBcustomSymbolText1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBcustomSymbolText1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBcustomSymbolText1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBcustomSymbolText1.Location = New System.Drawing.Point(96, 43)
        Me.CBcustomSymbolText1.Name = "CBcustomSymbolText1"
        Me.CBcustomSymbolText1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBcustomSymbolText1.Size = New System.Drawing.Size(198, 23)
        Me.CBcustomSymbolText1.TabIndex = 3
        Me.CBcustomSymbolText1.Tag = "GanttOptionalSymbols1"
        Me.CBcustomSymbolText1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBcustomSymbolText1, "The column to print as the first line of text beside this symbol.")
        '
        'LabelOverride
        '
        Me.LabelOverride.AutoSize = True
        Me.LabelOverride.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LabelOverride.Location = New System.Drawing.Point(22, 81)
        Me.LabelOverride.Name = "LabelOverride"
        Me.LabelOverride.Size = New System.Drawing.Size(75, 15)
        Me.LabelOverride.TabIndex = 7
        Me.LabelOverride.Text = "Level: Center"
        Me.LabelOverride.Visible = False
        '
        'CBDateField
        '
        Me.CBDateField.BackColor = System.Drawing.SystemColors.Window
        Me.CBDateField.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBDateField.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBDateField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBDateField.Location = New System.Drawing.Point(81, 29)
        Me.CBDateField.Name = "CBDateField"
        Me.CBDateField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBDateField.Size = New System.Drawing.Size(185, 22)
        Me.CBDateField.TabIndex = 1
        Me.CBDateField.Tag = "CBGanttOptionalSymbols1"
        Me.ToolTip1.SetToolTip(Me.CBDateField, "The spreadsheet column holding the date this symbol is placed on. Leave it as non" & _
        "e to switch the symbol off.")
        '
        'UpdownCustomSymbolShape
        '
        Me.UpdownCustomSymbolShape.Location = New System.Drawing.Point(25, 32)
        Me.UpdownCustomSymbolShape.Maximum = New Decimal(New Integer() {64, 0, 0, 0})
        Me.UpdownCustomSymbolShape.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpdownCustomSymbolShape.Name = "UpdownCustomSymbolShape"
        Me.UpdownCustomSymbolShape.Size = New System.Drawing.Size(47, 20)
        Me.UpdownCustomSymbolShape.TabIndex = 0
        Me.UpdownCustomSymbolShape.TabStop = False
        Me.ToolTip1.SetToolTip(Me.UpdownCustomSymbolShape, "The symbol shape, by its position in the Milestones toolbox.")
        Me.UpdownCustomSymbolShape.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SymbolImage
        '
        Me.SymbolImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SymbolImage.Location = New System.Drawing.Point(85, 33)
        Me.SymbolImage.Name = "SymbolImage"
        Me.SymbolImage.Size = New System.Drawing.Size(23, 23)
        Me.SymbolImage.TabIndex = 2
        Me.SymbolImage.TabStop = False
        '
        'LabelSymbolType
        '
        Me.LabelSymbolType.AutoSize = True
        Me.LabelSymbolType.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LabelSymbolType.Location = New System.Drawing.Point(22, 62)
        Me.LabelSymbolType.Name = "LabelSymbolType"
        Me.LabelSymbolType.Size = New System.Drawing.Size(76, 15)
        Me.LabelSymbolType.TabIndex = 5
        Me.LabelSymbolType.Text = "Type: normal"
        '
        'PictureBox3
        '
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox3.Location = New System.Drawing.Point(79, 28)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(34, 34)
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CBDateField)
        Me.GroupBox1.Controls.Add(Me.LabelDateField)
        Me.GroupBox1.Controls.Add(Me.CHKSetPercentComplete)
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Heading)
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Rule)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(434, 59)
        Me.GroupBox1.TabIndex = 1
        '
        'GroupBox1_Heading
        '
        Me.GroupBox1_Heading.AutoSize = True
        Me.GroupBox1_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1_Heading.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox1_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox1_Heading.Name = "GroupBox1_Heading"
        Me.GroupBox1_Heading.Size = New System.Drawing.Size(41, 17)
        Me.GroupBox1_Heading.TabIndex = 990
        Me.GroupBox1_Heading.Text = "Date "
        '
        'GroupBox1_Rule
        '
        Me.GroupBox1_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox1_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GroupBox1_Rule.Name = "GroupBox1_Rule"
        Me.GroupBox1_Rule.Size = New System.Drawing.Size(426, 1)
        Me.GroupBox1_Rule.TabIndex = 991
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.SymbolImage)
        Me.GroupBox2.Controls.Add(Me.PictureBox3)
        Me.GroupBox2.Controls.Add(Me.LabelSymbolType)
        Me.GroupBox2.Controls.Add(Me.UpdownCustomSymbolShape)
        Me.GroupBox2.Controls.Add(Me.LabelOverride)
        Me.GroupBox2.Controls.Add(Me.UpDownOverrideLevel)
        Me.GroupBox2.Controls.Add(Me.CHKoverrideLevel)
        Me.GroupBox2.Controls.Add(Me.LabelLevel)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Heading)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Rule)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 108)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(434, 100)
        Me.GroupBox2.TabIndex = 2
        '
        'GroupBox2_Heading
        '
        Me.GroupBox2_Heading.AutoSize = True
        Me.GroupBox2_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2_Heading.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox2_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox2_Heading.Name = "GroupBox2_Heading"
        Me.GroupBox2_Heading.Size = New System.Drawing.Size(54, 17)
        Me.GroupBox2_Heading.TabIndex = 990
        Me.GroupBox2_Heading.Text = "Symbol"
        '
        'GroupBox2_Rule
        '
        Me.GroupBox2_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox2_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GroupBox2_Rule.Name = "GroupBox2_Rule"
        Me.GroupBox2_Rule.Size = New System.Drawing.Size(426, 1)
        Me.GroupBox2_Rule.TabIndex = 991
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.CBFixedText)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.TBLine1)
        Me.GroupBox3.Controls.Add(Me.CBcustomSymbolText3)
        Me.GroupBox3.Controls.Add(Me.CBcustomSymbolText1)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.CBcustomSymbolText2)
        Me.GroupBox3.Controls.Add(Me.CBcustomsymbolnote)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.CHKshowsymbolnote)
        Me.GroupBox3.Controls.Add(Me.GroupBox3_Heading)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 214)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(434, 209)
        Me.GroupBox3.TabIndex = 3
        '
        'CBFixedText
        '
        Me.CBFixedText.AutoSize = True
        Me.CBFixedText.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CBFixedText.Location = New System.Drawing.Point(322, 23)
        Me.CBFixedText.Name = "CBFixedText"
        Me.CBFixedText.Size = New System.Drawing.Size(71, 17)
        Me.CBFixedText.TabIndex = 1
        Me.CBFixedText.Text = "Fixed text"
        Me.ToolTip1.SetToolTip(Me.CBFixedText, "Use one fixed line of text on every symbol instead of reading it from a column.")
        Me.CBFixedText.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(93, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pick fields "
        Me.Label1.Visible = False
        '
        'TBLine1
        '
        Me.TBLine1.Location = New System.Drawing.Point(322, 43)
        Me.TBLine1.Name = "TBLine1"
        Me.TBLine1.Size = New System.Drawing.Size(100, 20)
        Me.TBLine1.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TBLine1, "The text printed on every symbol of this construct, such as SOW, PDR or CDR.")
        '
        'GroupBox3_Heading
        '
        Me.GroupBox3_Heading.AutoSize = True
        Me.GroupBox3_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3_Heading.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GroupBox3_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox3_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox3_Heading.Name = "GroupBox3_Heading"
        Me.GroupBox3_Heading.Size = New System.Drawing.Size(99, 17)
        Me.GroupBox3_Heading.TabIndex = 990
        Me.GroupBox3_Heading.Text = "Text and notes"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(460, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(9, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(155, 21)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Customize a symbol"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 429)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(460, 37)
        Me.Panel2.TabIndex = 4
        '
        'FormXLSCustomConstructChooseSymbol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(459, 466)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSCustomConstructChooseSymbol"
        CType(Me.UpDownOverrideLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpdownCustomSymbolShape, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SymbolImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WIZFINISHBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents CHKshowsymbolnote As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents LabelLevel As Label
    Public WithEvents CBcustomsymbolnote As ComboBox
    Friend WithEvents CHKSetPercentComplete As CheckBox
    Public WithEvents CBcustomSymbolText3 As ComboBox
    Friend WithEvents CHKoverrideLevel As CheckBox
    Public WithEvents CBcustomSymbolText2 As ComboBox
    Friend WithEvents LabelDateField As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents UpDownOverrideLevel As NumericUpDown
    Public WithEvents CBcustomSymbolText1 As ComboBox
    Friend WithEvents LabelOverride As Label
    Public WithEvents CBDateField As ComboBox
    Friend WithEvents UpdownCustomSymbolShape As NumericUpDown
    Friend WithEvents SymbolImage As PictureBox
    Friend WithEvents LabelSymbolType As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents GroupBox1_Heading As Label
    Friend WithEvents GroupBox1_Rule As Panel
    Friend WithEvents GroupBox2 As Panel
    Friend WithEvents GroupBox2_Heading As Label
    Friend WithEvents GroupBox2_Rule As Panel
    Friend WithEvents GroupBox3 As Panel
    Friend WithEvents GroupBox3_Heading As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents TBLine1 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents CBFixedText As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
