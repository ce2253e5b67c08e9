<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCodeDefinitions3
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCodeDefinitions3))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.WIZOKBUTTON = New System.Windows.Forms.Button()
        Me.WIZHELPBUTTON = New System.Windows.Forms.Button()
        Me.DGVCodes = New System.Windows.Forms.DataGridView()
        Me.LBL_ColorHint = New System.Windows.Forms.Label()
        Me.BTNaddcode = New System.Windows.Forms.Button()
        Me.BTNinsertcode = New System.Windows.Forms.Button()
        Me.BTNdeletecode = New System.Windows.Forms.Button()
        Me.BTNmoveup = New System.Windows.Forms.Button()
        Me.BTNMoveDown = New System.Windows.Forms.Button()
        Me.BTNGetFromFile = New System.Windows.Forms.Button()
        Me.BTNClearCodes = New System.Windows.Forms.Button()
        Me.CB_CodeField = New System.Windows.Forms.ComboBox()
        Me.LabelCodeField = New System.Windows.Forms.Label()
        Me.NUD_CodeLength = New System.Windows.Forms.NumericUpDown()
        Me.LabelCodeLength = New System.Windows.Forms.Label()
        Me.BTNManageSets = New System.Windows.Forms.Button()
        Me.CBCodeSets = New System.Windows.Forms.ComboBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        CType(Me.DGVCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_CodeLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'WIZOKBUTTON
        '
        Me.WIZOKBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZOKBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZOKBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZOKBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZOKBUTTON.Location = New System.Drawing.Point(631, 5)
        Me.WIZOKBUTTON.Name = "WIZOKBUTTON"
        Me.WIZOKBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZOKBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZOKBUTTON.TabIndex = 2
        Me.WIZOKBUTTON.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZOKBUTTON, "Keep these code definitions and go back.")
        Me.WIZOKBUTTON.UseVisualStyleBackColor = False
        '
        'WIZHELPBUTTON
        '
        Me.WIZHELPBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZHELPBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZHELPBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZHELPBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZHELPBUTTON.Location = New System.Drawing.Point(21, 5)
        Me.WIZHELPBUTTON.Name = "WIZHELPBUTTON"
        Me.WIZHELPBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZHELPBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZHELPBUTTON.TabIndex = 0
        Me.WIZHELPBUTTON.Text = "help"
        Me.ToolTip1.SetToolTip(Me.WIZHELPBUTTON, "Get help for this screen.")
        Me.WIZHELPBUTTON.UseVisualStyleBackColor = False
        '
        'LBL_ColorHint
        '
        Me.LBL_ColorHint.AutoSize = True
        Me.LBL_ColorHint.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ColorHint.ForeColor = System.Drawing.Color.DimGray
        Me.LBL_ColorHint.Location = New System.Drawing.Point(16, 409)
        Me.LBL_ColorHint.Name = "LBL_ColorHint"
        Me.LBL_ColorHint.Size = New System.Drawing.Size(240, 15)
        Me.LBL_ColorHint.TabIndex = 995
        Me.LBL_ColorHint.Text = "Right click a color cell to pick a screen color"
        '
        'DGVCodes
        '
        Me.DGVCodes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVCodes.Location = New System.Drawing.Point(16, 43)
        Me.DGVCodes.Name = "DGVCodes"
        Me.DGVCodes.Size = New System.Drawing.Size(709, 365)
        Me.DGVCodes.TabIndex = 1
        '
        'BTNaddcode
        '
        Me.BTNaddcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNaddcode.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNaddcode.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNaddcode.ForeColor = System.Drawing.Color.Black
        Me.BTNaddcode.Location = New System.Drawing.Point(6, 19)
        Me.BTNaddcode.Name = "BTNaddcode"
        Me.BTNaddcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTNaddcode.Size = New System.Drawing.Size(53, 23)
        Me.BTNaddcode.TabIndex = 0
        Me.BTNaddcode.Text = "add"
        Me.ToolTip1.SetToolTip(Me.BTNaddcode, "Add an empty row at the end of the list.")
        Me.BTNaddcode.UseVisualStyleBackColor = False
        '
        'BTNinsertcode
        '
        Me.BTNinsertcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNinsertcode.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNinsertcode.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNinsertcode.ForeColor = System.Drawing.Color.Black
        Me.BTNinsertcode.Location = New System.Drawing.Point(130, 19)
        Me.BTNinsertcode.Name = "BTNinsertcode"
        Me.BTNinsertcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTNinsertcode.Size = New System.Drawing.Size(53, 23)
        Me.BTNinsertcode.TabIndex = 2
        Me.BTNinsertcode.Text = "insert"
        Me.ToolTip1.SetToolTip(Me.BTNinsertcode, "Insert an empty row above the selected one.")
        Me.BTNinsertcode.UseVisualStyleBackColor = False
        '
        'BTNdeletecode
        '
        Me.BTNdeletecode.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNdeletecode.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNdeletecode.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNdeletecode.ForeColor = System.Drawing.Color.Black
        Me.BTNdeletecode.Location = New System.Drawing.Point(67, 19)
        Me.BTNdeletecode.Name = "BTNdeletecode"
        Me.BTNdeletecode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTNdeletecode.Size = New System.Drawing.Size(53, 23)
        Me.BTNdeletecode.TabIndex = 1
        Me.BTNdeletecode.Text = "delete"
        Me.ToolTip1.SetToolTip(Me.BTNdeletecode, "Delete the selected row.")
        Me.BTNdeletecode.UseVisualStyleBackColor = False
        '
        'BTNmoveup
        '
        Me.BTNmoveup.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNmoveup.Location = New System.Drawing.Point(191, 19)
        Me.BTNmoveup.Name = "BTNmoveup"
        Me.BTNmoveup.Size = New System.Drawing.Size(53, 23)
        Me.BTNmoveup.TabIndex = 3
        Me.BTNmoveup.Text = "up"
        Me.ToolTip1.SetToolTip(Me.BTNmoveup, "Move the selected code up, changing the order its lane appears in.")
        Me.BTNmoveup.UseVisualStyleBackColor = True
        '
        'BTNMoveDown
        '
        Me.BTNMoveDown.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNMoveDown.Location = New System.Drawing.Point(250, 19)
        Me.BTNMoveDown.Name = "BTNMoveDown"
        Me.BTNMoveDown.Size = New System.Drawing.Size(53, 23)
        Me.BTNMoveDown.TabIndex = 4
        Me.BTNMoveDown.Text = "down"
        Me.ToolTip1.SetToolTip(Me.BTNMoveDown, "Move the selected code down, changing the order its lane appears in.")
        Me.BTNMoveDown.UseVisualStyleBackColor = True
        '
        'BTNGetFromFile
        '
        Me.BTNGetFromFile.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNGetFromFile.Location = New System.Drawing.Point(372, 19)
        Me.BTNGetFromFile.Name = "BTNGetFromFile"
        Me.BTNGetFromFile.Size = New System.Drawing.Size(119, 23)
        Me.BTNGetFromFile.TabIndex = 5
        Me.BTNGetFromFile.Text = "get codes from file"
        Me.ToolTip1.SetToolTip(Me.BTNGetFromFile, "Read the codes actually used in the schedule's code field and add any that are mi" &
        "ssing.")
        Me.BTNGetFromFile.UseVisualStyleBackColor = True
        '
        'BTNClearCodes
        '
        Me.BTNClearCodes.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNClearCodes.Location = New System.Drawing.Point(309, 19)
        Me.BTNClearCodes.Name = "BTNClearCodes"
        Me.BTNClearCodes.Size = New System.Drawing.Size(57, 23)
        Me.BTNClearCodes.TabIndex = 6
        Me.BTNClearCodes.Text = "clear"
        Me.ToolTip1.SetToolTip(Me.BTNClearCodes, "Remove every code from the table.")
        Me.BTNClearCodes.UseVisualStyleBackColor = True
        '
        'LabelCodeField
        '
        Me.LabelCodeField.AutoSize = True
        Me.LabelCodeField.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCodeField.Location = New System.Drawing.Point(6, 54)
        Me.LabelCodeField.Name = "LabelCodeField"
        Me.LabelCodeField.Size = New System.Drawing.Size(60, 15)
        Me.LabelCodeField.TabIndex = 40
        Me.LabelCodeField.Text = "Code field"
        '
        'CB_CodeField
        '
        Me.CB_CodeField.BackColor = System.Drawing.SystemColors.Window
        Me.CB_CodeField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_CodeField.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_CodeField.FormattingEnabled = True
        Me.CB_CodeField.Location = New System.Drawing.Point(85, 50)
        Me.CB_CodeField.Name = "CB_CodeField"
        Me.CB_CodeField.Size = New System.Drawing.Size(200, 25)
        Me.CB_CodeField.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.CB_CodeField, "The field holding the code that decides which lane each task goes in. Picking one" &
        " offers to load its codes.")
        '
        'LabelCodeLength
        '
        Me.LabelCodeLength.AutoSize = True
        Me.LabelCodeLength.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCodeLength.Location = New System.Drawing.Point(295, 54)
        Me.LabelCodeLength.Name = "LabelCodeLength"
        Me.LabelCodeLength.Size = New System.Drawing.Size(44, 15)
        Me.LabelCodeLength.TabIndex = 42
        Me.LabelCodeLength.Text = "Length"
        '
        'NUD_CodeLength
        '
        Me.NUD_CodeLength.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NUD_CodeLength.Location = New System.Drawing.Point(345, 50)
        Me.NUD_CodeLength.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NUD_CodeLength.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NUD_CodeLength.Name = "NUD_CodeLength"
        Me.NUD_CodeLength.Size = New System.Drawing.Size(55, 25)
        Me.NUD_CodeLength.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.NUD_CodeLength, "How many leading characters of the code field are compared to the codes: 3 to 20." &
        " A task matches a code on its whole value first, then on this many characters.")
        Me.NUD_CodeLength.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'BTNManageSets
        '
        Me.BTNManageSets.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNManageSets.Location = New System.Drawing.Point(603, 50)
        Me.BTNManageSets.Name = "BTNManageSets"
        Me.BTNManageSets.Size = New System.Drawing.Size(98, 25)
        Me.BTNManageSets.TabIndex = 8
        Me.BTNManageSets.Text = "manage sets"
        Me.ToolTip1.SetToolTip(Me.BTNManageSets, "Save, retrieve or delete a named set of these code definitions.")
        Me.BTNManageSets.UseVisualStyleBackColor = True
        '
        'CBCodeSets
        '
        Me.CBCodeSets.BackColor = System.Drawing.SystemColors.Window
        Me.CBCodeSets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBCodeSets.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBCodeSets.Location = New System.Drawing.Point(559, 18)
        Me.CBCodeSets.Name = "CBCodeSets"
        Me.CBCodeSets.Size = New System.Drawing.Size(142, 25)
        Me.CBCodeSets.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CBCodeSets, "A saved set of code definitions.")
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(326, 5)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 1
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(497, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 17)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Load set"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(742, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(9, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(135, 21)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Set up swimlanes"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZHELPBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Controls.Add(Me.WIZOKBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 565)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(742, 37)
        Me.Panel2.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CBCodeSets)
        Me.GroupBox1.Controls.Add(Me.BTNaddcode)
        Me.GroupBox1.Controls.Add(Me.BTNinsertcode)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.BTNdeletecode)
        Me.GroupBox1.Controls.Add(Me.BTNmoveup)
        Me.GroupBox1.Controls.Add(Me.BTNManageSets)
        Me.GroupBox1.Controls.Add(Me.BTNMoveDown)
        Me.GroupBox1.Controls.Add(Me.BTNGetFromFile)
        Me.GroupBox1.Controls.Add(Me.BTNClearCodes)
        Me.GroupBox1.Controls.Add(Me.CB_CodeField)
        Me.GroupBox1.Controls.Add(Me.LabelCodeField)
        Me.GroupBox1.Controls.Add(Me.NUD_CodeLength)
        Me.GroupBox1.Controls.Add(Me.LabelCodeLength)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 441)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(709, 118)
        Me.GroupBox1.TabIndex = 2
        '
        'FormCodeDefinitions3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(742, 602)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DGVCodes)
        Me.Controls.Add(Me.LBL_ColorHint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCodeDefinitions3"
        Me.TopMost = True
        CType(Me.DGVCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_CodeLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents BTNManageSets As Button
    Friend WithEvents CBCodeSets As ComboBox
    Friend WithEvents BTNGetFromFile As Button
    Friend WithEvents BTNClearCodes As Button
    Friend WithEvents CB_CodeField As ComboBox
    Friend WithEvents LabelCodeField As Label
    Friend WithEvents NUD_CodeLength As NumericUpDown
    Friend WithEvents LabelCodeLength As Label
    Friend WithEvents BTNMoveDown As Button
    Friend WithEvents BTNmoveup As Button
    Friend WithEvents DGVCodes As DataGridView
    Friend WithEvents LBL_ColorHint As Label
    Friend WithEvents WIZOKBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents WIZHELPBUTTON As Button
    Public WithEvents BTNdeletecode As Button
    Public WithEvents BTNinsertcode As Button
    Public WithEvents BTNaddcode As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents GroupBox1 As Panel
End Class
