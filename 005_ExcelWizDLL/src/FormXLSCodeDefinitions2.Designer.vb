<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSCodeDefinitions2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSCodeDefinitions2))
        Me.WIZOKBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.WIZCLEARBUTTON = New System.Windows.Forms.Button()
        Me.WIZHELPBUTTON = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.BTNManageSets = New System.Windows.Forms.Button()
        Me.CBCodeSets = New System.Windows.Forms.ComboBox()
        Me.BTNGetFromFile = New System.Windows.Forms.Button()
        Me.BTNClearCodes = New System.Windows.Forms.Button()
        Me.CB_CodeField = New System.Windows.Forms.ComboBox()
        Me.LabelCodeField = New System.Windows.Forms.Label()
        Me.BTNMoveDown = New System.Windows.Forms.Button()
        Me.BTNmoveup = New System.Windows.Forms.Button()
        Me.BTNdeletecode = New System.Windows.Forms.Button()
        Me.BTNinsertcode = New System.Windows.Forms.Button()
        Me.BTNaddcode = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'WIZOKBUTTON
        '
        Me.WIZOKBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZOKBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZOKBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZOKBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZOKBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZOKBUTTON.Location = New System.Drawing.Point(708, 1)
        Me.WIZOKBUTTON.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.WIZOKBUTTON.Name = "WIZOKBUTTON"
        Me.WIZOKBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZOKBUTTON.TabIndex = 3
        Me.WIZOKBUTTON.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZOKBUTTON, "Keep these code definitions and go back.")
        Me.WIZOKBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(475, 1)
        Me.WIZCANCELBUTTON.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 2
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCLEARBUTTON
        '
        Me.WIZCLEARBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCLEARBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCLEARBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCLEARBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCLEARBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCLEARBUTTON.Location = New System.Drawing.Point(241, 1)
        Me.WIZCLEARBUTTON.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.WIZCLEARBUTTON.Name = "WIZCLEARBUTTON"
        Me.WIZCLEARBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCLEARBUTTON.TabIndex = 1
        Me.WIZCLEARBUTTON.Text = "clear"
        Me.ToolTip1.SetToolTip(Me.WIZCLEARBUTTON, "Clear every code, color and title in the list.")
        Me.WIZCLEARBUTTON.UseVisualStyleBackColor = False
        '
        'WIZHELPBUTTON
        '
        Me.WIZHELPBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZHELPBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZHELPBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZHELPBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZHELPBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZHELPBUTTON.Location = New System.Drawing.Point(8, 1)
        Me.WIZHELPBUTTON.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.WIZHELPBUTTON.Name = "WIZHELPBUTTON"
        Me.WIZHELPBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZHELPBUTTON.TabIndex = 0
        Me.WIZHELPBUTTON.Text = "help"
        Me.ToolTip1.SetToolTip(Me.WIZHELPBUTTON, "Get help for this screen")
        Me.WIZHELPBUTTON.UseVisualStyleBackColor = False
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(13, 45)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(775, 350)
        Me.DataGridView1.TabIndex = 1
        '
        'BTNManageSets
        '
        Me.BTNManageSets.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNManageSets.Location = New System.Drawing.Point(600, 48)
        Me.BTNManageSets.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BTNManageSets.Name = "BTNManageSets"
        Me.BTNManageSets.Size = New System.Drawing.Size(156, 28)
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
        Me.CBCodeSets.Location = New System.Drawing.Point(600, 8)
        Me.CBCodeSets.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CBCodeSets.Name = "CBCodeSets"
        Me.CBCodeSets.Size = New System.Drawing.Size(156, 25)
        Me.CBCodeSets.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CBCodeSets, "A saved set of code definitions.")
        '
        'BTNGetFromFile
        '
        Me.BTNGetFromFile.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNGetFromFile.Location = New System.Drawing.Point(367, 3)
        Me.BTNGetFromFile.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BTNGetFromFile.Name = "BTNGetFromFile"
        Me.BTNGetFromFile.Size = New System.Drawing.Size(158, 35)
        Me.BTNGetFromFile.TabIndex = 5
        Me.BTNGetFromFile.Text = "get codes from sheet"
        Me.ToolTip1.SetToolTip(Me.BTNGetFromFile, "Read the codes actually used in the sheet's code column and add any that are missi" &
        "ng.")
        Me.BTNGetFromFile.UseVisualStyleBackColor = True
        '
        'BTNClearCodes
        '
        Me.BTNClearCodes.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNClearCodes.Location = New System.Drawing.Point(300, 3)
        Me.BTNClearCodes.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BTNClearCodes.Name = "BTNClearCodes"
        Me.BTNClearCodes.Size = New System.Drawing.Size(54, 35)
        Me.BTNClearCodes.TabIndex = 6
        Me.BTNClearCodes.Text = "clear "
        Me.ToolTip1.SetToolTip(Me.BTNClearCodes, "Remove every code from the table.")
        Me.BTNClearCodes.UseVisualStyleBackColor = True
        '
        'CB_CodeField
        '
        Me.CB_CodeField.BackColor = System.Drawing.SystemColors.Window
        Me.CB_CodeField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_CodeField.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_CodeField.FormattingEnabled = True
        Me.CB_CodeField.Location = New System.Drawing.Point(85, 49)
        Me.CB_CodeField.Name = "CB_CodeField"
        Me.CB_CodeField.Size = New System.Drawing.Size(260, 23)
        Me.CB_CodeField.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.CB_CodeField, "The spreadsheet column holding the code that decides which lane each task goes in." &
        " Picking one offers to load its codes.")
        '
        'LabelCodeField
        '
        Me.LabelCodeField.AutoSize = True
        Me.LabelCodeField.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCodeField.Location = New System.Drawing.Point(9, 54)
        Me.LabelCodeField.Name = "LabelCodeField"
        Me.LabelCodeField.Size = New System.Drawing.Size(60, 15)
        Me.LabelCodeField.TabIndex = 20
        Me.LabelCodeField.Text = "code field"
        '
        'BTNMoveDown
        '
        Me.BTNMoveDown.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNMoveDown.Location = New System.Drawing.Point(238, 3)
        Me.BTNMoveDown.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BTNMoveDown.Name = "BTNMoveDown"
        Me.BTNMoveDown.Size = New System.Drawing.Size(54, 35)
        Me.BTNMoveDown.TabIndex = 4
        Me.BTNMoveDown.Text = "down"
        Me.ToolTip1.SetToolTip(Me.BTNMoveDown, "Move the selected code down, changing the order its lane appears in.")
        Me.BTNMoveDown.UseVisualStyleBackColor = True
        '
        'BTNmoveup
        '
        Me.BTNmoveup.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNmoveup.Location = New System.Drawing.Point(180, 3)
        Me.BTNmoveup.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BTNmoveup.Name = "BTNmoveup"
        Me.BTNmoveup.Size = New System.Drawing.Size(54, 35)
        Me.BTNmoveup.TabIndex = 3
        Me.BTNmoveup.Text = "up"
        Me.ToolTip1.SetToolTip(Me.BTNmoveup, "Move the selected code up, changing the order its lane appears in.")
        Me.BTNmoveup.UseVisualStyleBackColor = True
        '
        'BTNdeletecode
        '
        Me.BTNdeletecode.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNdeletecode.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNdeletecode.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNdeletecode.ForeColor = System.Drawing.Color.Black
        Me.BTNdeletecode.Location = New System.Drawing.Point(64, 3)
        Me.BTNdeletecode.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BTNdeletecode.Name = "BTNdeletecode"
        Me.BTNdeletecode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTNdeletecode.Size = New System.Drawing.Size(54, 35)
        Me.BTNdeletecode.TabIndex = 1
        Me.BTNdeletecode.Text = "delete"
        Me.ToolTip1.SetToolTip(Me.BTNdeletecode, "Delete the selected row.")
        Me.BTNdeletecode.UseVisualStyleBackColor = False
        '
        'BTNinsertcode
        '
        Me.BTNinsertcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNinsertcode.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNinsertcode.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNinsertcode.ForeColor = System.Drawing.Color.Black
        Me.BTNinsertcode.Location = New System.Drawing.Point(122, 3)
        Me.BTNinsertcode.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BTNinsertcode.Name = "BTNinsertcode"
        Me.BTNinsertcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTNinsertcode.Size = New System.Drawing.Size(54, 35)
        Me.BTNinsertcode.TabIndex = 2
        Me.BTNinsertcode.Text = "insert"
        Me.ToolTip1.SetToolTip(Me.BTNinsertcode, "Insert an empty row above the selected one.")
        Me.BTNinsertcode.UseVisualStyleBackColor = False
        '
        'BTNaddcode
        '
        Me.BTNaddcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNaddcode.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNaddcode.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNaddcode.ForeColor = System.Drawing.Color.Black
        Me.BTNaddcode.Location = New System.Drawing.Point(6, 3)
        Me.BTNaddcode.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BTNaddcode.Name = "BTNaddcode"
        Me.BTNaddcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTNaddcode.Size = New System.Drawing.Size(54, 35)
        Me.BTNaddcode.TabIndex = 0
        Me.BTNaddcode.Text = "add"
        Me.ToolTip1.SetToolTip(Me.BTNaddcode, "Add an empty row at the end of the list.")
        Me.BTNaddcode.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(534, 13)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 15)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "load set"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(805, 37)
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
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.BTNaddcode)
        Me.GroupBox1.Controls.Add(Me.BTNmoveup)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.BTNMoveDown)
        Me.GroupBox1.Controls.Add(Me.BTNdeletecode)
        Me.GroupBox1.Controls.Add(Me.BTNGetFromFile)
        Me.GroupBox1.Controls.Add(Me.BTNClearCodes)
        Me.GroupBox1.Controls.Add(Me.CB_CodeField)
        Me.GroupBox1.Controls.Add(Me.LabelCodeField)
        Me.GroupBox1.Controls.Add(Me.BTNinsertcode)
        Me.GroupBox1.Controls.Add(Me.BTNManageSets)
        Me.GroupBox1.Controls.Add(Me.CBCodeSets)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 403)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(776, 90)
        Me.GroupBox1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Controls.Add(Me.WIZHELPBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCLEARBUTTON)
        Me.Panel2.Controls.Add(Me.WIZOKBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 511)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(805, 37)
        Me.Panel2.TabIndex = 3
        '
        'FormXLSCodeDefinitions2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(801, 548)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DataGridView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSCodeDefinitions2"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WIZOKBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZCLEARBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZHELPBUTTON As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents BTNManageSets As System.Windows.Forms.Button
    Friend WithEvents CBCodeSets As System.Windows.Forms.ComboBox
    Friend WithEvents BTNGetFromFile As System.Windows.Forms.Button
    Friend WithEvents BTNClearCodes As System.Windows.Forms.Button
    Friend WithEvents CB_CodeField As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCodeField As System.Windows.Forms.Label
    Friend WithEvents BTNMoveDown As System.Windows.Forms.Button
    Friend WithEvents BTNmoveup As System.Windows.Forms.Button
    Public WithEvents BTNdeletecode As System.Windows.Forms.Button
    Public WithEvents BTNinsertcode As System.Windows.Forms.Button
    Public WithEvents BTNaddcode As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
