<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLinkToProjectTasks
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLinkToProjectTasks))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CHKUseKeyedUniqueID = New System.Windows.Forms.CheckBox()
        Me.TBKeyedUniqueID = New System.Windows.Forms.TextBox()
        Me.CBrefreshwith = New System.Windows.Forms.ComboBox()
        Me.CBNickname = New System.Windows.Forms.ComboBox()
        Me.CHKTagTaskRows = New System.Windows.Forms.CheckBox()
        Me.CHKOutlinetask = New System.Windows.Forms.CheckBox()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZHELPBUTTON = New System.Windows.Forms.Button()
        Me.RBAddAllOnSelectedRow = New System.Windows.Forms.RadioButton()
        Me.CHKAddSymbology = New System.Windows.Forms.CheckBox()
        Me.RBUseStandardSymbology = New System.Windows.Forms.RadioButton()
        Me.BTNCustomizeStandard = New System.Windows.Forms.Button()
        Me.RBUseCustomSymbology = New System.Windows.Forms.RadioButton()
        Me.BTNCustomizeCustom = New System.Windows.Forms.Button()
        Me.CHKIgnoreTimes = New System.Windows.Forms.CheckBox()
        Me.RBInsertNewTaskRows = New System.Windows.Forms.RadioButton()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TagWithLabel = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CHKUseKeyedUniqueID
        '
        Me.CHKUseKeyedUniqueID.AutoSize = True
        Me.CHKUseKeyedUniqueID.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.CHKUseKeyedUniqueID.Location = New System.Drawing.Point(266, 80)
        Me.CHKUseKeyedUniqueID.Name = "CHKUseKeyedUniqueID"
        Me.CHKUseKeyedUniqueID.Size = New System.Drawing.Size(180, 19)
        Me.CHKUseKeyedUniqueID.TabIndex = 6
        Me.CHKUseKeyedUniqueID.Text = "Manual tag for a single task"
        Me.ToolTip1.SetToolTip(Me.CHKUseKeyedUniqueID, "Instead of linking to the active task, tag the task with the unique ID entered.  ")
        Me.CHKUseKeyedUniqueID.UseVisualStyleBackColor = True
        '
        'TBKeyedUniqueID
        '
        Me.TBKeyedUniqueID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBKeyedUniqueID.Location = New System.Drawing.Point(266, 102)
        Me.TBKeyedUniqueID.Name = "TBKeyedUniqueID"
        Me.TBKeyedUniqueID.Size = New System.Drawing.Size(158, 21)
        Me.TBKeyedUniqueID.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.TBKeyedUniqueID, "The Microsoft Project unique ID to tag the task with.")
        '
        'CBrefreshwith
        '
        Me.CBrefreshwith.BackColor = System.Drawing.SystemColors.Window
        Me.CBrefreshwith.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBrefreshwith.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.CBrefreshwith.ForeColor = System.Drawing.Color.Black
        Me.CBrefreshwith.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "GUID", "WBS", "Number1", "Number2", "Number3", "Number4", "Number5", "Number6", "Number7", "Number8", "Number9", "Number10", "Number11", "Number12", "Number13", "Number14", "Number15", "Number16", "Number17", "Number18", "Number19", "Number20"})
        Me.CBrefreshwith.Location = New System.Drawing.Point(27, 50)
        Me.CBrefreshwith.Name = "CBrefreshwith"
        Me.CBrefreshwith.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBrefreshwith.Size = New System.Drawing.Size(176, 21)
        Me.CBrefreshwith.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.CBrefreshwith, "Usually the UniqueID, this is used to tag symbols for future refresh.")
        '
        'CBNickname
        '
        Me.CBNickname.BackColor = System.Drawing.SystemColors.Window
        Me.CBNickname.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBNickname.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.CBNickname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBNickname.Location = New System.Drawing.Point(266, 50)
        Me.CBNickname.Name = "CBNickname"
        Me.CBNickname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBNickname.Size = New System.Drawing.Size(158, 21)
        Me.CBNickname.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CBNickname, "For multi-file use, choose from a list of file nicknames(previously set up via Co" & _
        "nnections | Refresh from Project | Create/Edit refresh list).")
        '
        'CHKTagTaskRows
        '
        Me.CHKTagTaskRows.AutoSize = True
        Me.CHKTagTaskRows.Checked = True
        Me.CHKTagTaskRows.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKTagTaskRows.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKTagTaskRows.Location = New System.Drawing.Point(7, 8)
        Me.CHKTagTaskRows.Name = "CHKTagTaskRows"
        Me.CHKTagTaskRows.Size = New System.Drawing.Size(108, 22)
        Me.CHKTagTaskRows.TabIndex = 0
        Me.CHKTagTaskRows.Text = "Tag task rows"
        Me.ToolTip1.SetToolTip(Me.CHKTagTaskRows, "Tag task rows with active project's unique ID (and Project_File_Nickname if any)." & _
        "  If adding multiple tasks to a row, you may want to de-select.")
        Me.CHKTagTaskRows.UseVisualStyleBackColor = True
        '
        'CHKOutlinetask
        '
        Me.CHKOutlinetask.AutoSize = True
        Me.CHKOutlinetask.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.CHKOutlinetask.Location = New System.Drawing.Point(353, 46)
        Me.CHKOutlinetask.Name = "CHKOutlinetask"
        Me.CHKOutlinetask.Size = New System.Drawing.Size(124, 19)
        Me.CHKOutlinetask.TabIndex = 5
        Me.CHKOutlinetask.Text = "Outline new tasks"
        Me.ToolTip1.SetToolTip(Me.CHKOutlinetask, "Set each new task's outline level from Microsoft Project.")
        Me.CHKOutlinetask.UseVisualStyleBackColor = True
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(430, 1)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 3
        Me.WIZFINISHBUTTON.Text = "finish"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Add the linked tasks to the schedule.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'WIZHELPBUTTON
        '
        Me.WIZHELPBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZHELPBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZHELPBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZHELPBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZHELPBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZHELPBUTTON.Location = New System.Drawing.Point(21, 1)
        Me.WIZHELPBUTTON.Name = "WIZHELPBUTTON"
        Me.WIZHELPBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZHELPBUTTON.TabIndex = 1
        Me.WIZHELPBUTTON.Text = "help"
        Me.ToolTip1.SetToolTip(Me.WIZHELPBUTTON, "Get help for this screen.")
        Me.WIZHELPBUTTON.UseVisualStyleBackColor = False
        '
        'RBAddAllOnSelectedRow
        '
        Me.RBAddAllOnSelectedRow.AutoSize = True
        Me.RBAddAllOnSelectedRow.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.RBAddAllOnSelectedRow.Location = New System.Drawing.Point(228, 12)
        Me.RBAddAllOnSelectedRow.Name = "RBAddAllOnSelectedRow"
        Me.RBAddAllOnSelectedRow.Size = New System.Drawing.Size(101, 19)
        Me.RBAddAllOnSelectedRow.TabIndex = 1
        Me.RBAddAllOnSelectedRow.TabStop = True
        Me.RBAddAllOnSelectedRow.Text = "On single row"
        Me.ToolTip1.SetToolTip(Me.RBAddAllOnSelectedRow, "Put every linked task on the row currently selected.")
        Me.RBAddAllOnSelectedRow.UseVisualStyleBackColor = True
        '
        'CHKAddSymbology
        '
        Me.CHKAddSymbology.AutoSize = True
        Me.CHKAddSymbology.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKAddSymbology.Location = New System.Drawing.Point(15, 10)
        Me.CHKAddSymbology.Name = "CHKAddSymbology"
        Me.CHKAddSymbology.Size = New System.Drawing.Size(198, 22)
        Me.CHKAddSymbology.TabIndex = 0
        Me.CHKAddSymbology.Text = "Add Symbology to schedule"
        Me.ToolTip1.SetToolTip(Me.CHKAddSymbology, "Draw symbols and bars for the linked tasks rather than only recording the link.")
        Me.CHKAddSymbology.UseVisualStyleBackColor = True
        '
        'RBUseStandardSymbology
        '
        Me.RBUseStandardSymbology.AutoSize = True
        Me.RBUseStandardSymbology.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.RBUseStandardSymbology.Location = New System.Drawing.Point(14, 14)
        Me.RBUseStandardSymbology.Name = "RBUseStandardSymbology"
        Me.RBUseStandardSymbology.Size = New System.Drawing.Size(137, 19)
        Me.RBUseStandardSymbology.TabIndex = 0
        Me.RBUseStandardSymbology.TabStop = True
        Me.RBUseStandardSymbology.Text = "Standard symbology"
        Me.ToolTip1.SetToolTip(Me.RBUseStandardSymbology, "Use one of the standard symbologies.")
        Me.RBUseStandardSymbology.UseVisualStyleBackColor = True
        '
        'BTNCustomizeStandard
        '
        Me.BTNCustomizeStandard.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNCustomizeStandard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNCustomizeStandard.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNCustomizeStandard.Location = New System.Drawing.Point(162, 9)
        Me.BTNCustomizeStandard.Name = "BTNCustomizeStandard"
        Me.BTNCustomizeStandard.Size = New System.Drawing.Size(65, 27)
        Me.BTNCustomizeStandard.TabIndex = 1
        Me.BTNCustomizeStandard.Text = "Set-up"
        Me.ToolTip1.SetToolTip(Me.BTNCustomizeStandard, "Choose which standard symbology and toolbox row to use.")
        Me.BTNCustomizeStandard.UseVisualStyleBackColor = False
        '
        'RBUseCustomSymbology
        '
        Me.RBUseCustomSymbology.AutoSize = True
        Me.RBUseCustomSymbology.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.RBUseCustomSymbology.Location = New System.Drawing.Point(250, 13)
        Me.RBUseCustomSymbology.Name = "RBUseCustomSymbology"
        Me.RBUseCustomSymbology.Size = New System.Drawing.Size(128, 19)
        Me.RBUseCustomSymbology.TabIndex = 3
        Me.RBUseCustomSymbology.TabStop = True
        Me.RBUseCustomSymbology.Text = "Custom symbology"
        Me.ToolTip1.SetToolTip(Me.RBUseCustomSymbology, "Use your own symbol and bar definitions.")
        Me.RBUseCustomSymbology.UseVisualStyleBackColor = True
        '
        'BTNCustomizeCustom
        '
        Me.BTNCustomizeCustom.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNCustomizeCustom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNCustomizeCustom.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNCustomizeCustom.Location = New System.Drawing.Point(384, 9)
        Me.BTNCustomizeCustom.Name = "BTNCustomizeCustom"
        Me.BTNCustomizeCustom.Size = New System.Drawing.Size(65, 27)
        Me.BTNCustomizeCustom.TabIndex = 4
        Me.BTNCustomizeCustom.Text = "Set-up"
        Me.ToolTip1.SetToolTip(Me.BTNCustomizeCustom, "Define your own symbols, bars and dates.")
        Me.BTNCustomizeCustom.UseVisualStyleBackColor = False
        '
        'CHKIgnoreTimes
        '
        Me.CHKIgnoreTimes.AutoSize = True
        Me.CHKIgnoreTimes.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.CHKIgnoreTimes.Location = New System.Drawing.Point(228, 46)
        Me.CHKIgnoreTimes.Name = "CHKIgnoreTimes"
        Me.CHKIgnoreTimes.Size = New System.Drawing.Size(96, 19)
        Me.CHKIgnoreTimes.TabIndex = 6
        Me.CHKIgnoreTimes.Text = "Ignore Times"
        Me.ToolTip1.SetToolTip(Me.CHKIgnoreTimes, "Use only the date part, ignoring the time of day on each date.")
        Me.CHKIgnoreTimes.UseVisualStyleBackColor = True
        '
        'RBInsertNewTaskRows
        '
        Me.RBInsertNewTaskRows.AutoSize = True
        Me.RBInsertNewTaskRows.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.RBInsertNewTaskRows.Location = New System.Drawing.Point(353, 12)
        Me.RBInsertNewTaskRows.Name = "RBInsertNewTaskRows"
        Me.RBInsertNewTaskRows.Size = New System.Drawing.Size(96, 19)
        Me.RBInsertNewTaskRows.TabIndex = 3
        Me.RBInsertNewTaskRows.TabStop = True
        Me.RBInsertNewTaskRows.Text = "On new rows"
        Me.ToolTip1.SetToolTip(Me.RBInsertNewTaskRows, "Put each linked task on a new row of its own.")
        Me.RBInsertNewTaskRows.UseVisualStyleBackColor = True
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(226, 1)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 2
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(266, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(154, 21)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Nickname"
        '
        'TagWithLabel
        '
        Me.TagWithLabel.BackColor = System.Drawing.Color.Transparent
        Me.TagWithLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TagWithLabel.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.TagWithLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TagWithLabel.Location = New System.Drawing.Point(24, 29)
        Me.TagWithLabel.Name = "TagWithLabel"
        Me.TagWithLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TagWithLabel.Size = New System.Drawing.Size(192, 18)
        Me.TagWithLabel.TabIndex = 2
        Me.TagWithLabel.Text = "Tag with ID for future updates"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(266, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(230, 21)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "(only for multi-file refresh)"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(541, 37)
        Me.Panel2.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(11, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(376, 21)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Link a Milestones task to selected Project task(s)"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CHKTagTaskRows)
        Me.GroupBox1.Controls.Add(Me.TagWithLabel)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CBNickname)
        Me.GroupBox1.Controls.Add(Me.CBrefreshwith)
        Me.GroupBox1.Controls.Add(Me.TBKeyedUniqueID)
        Me.GroupBox1.Controls.Add(Me.CHKUseKeyedUniqueID)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(510, 130)
        Me.GroupBox1.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.CHKAddSymbology)
        Me.GroupBox2.Controls.Add(Me.CHKIgnoreTimes)
        Me.GroupBox2.Controls.Add(Me.RBAddAllOnSelectedRow)
        Me.GroupBox2.Controls.Add(Me.RBInsertNewTaskRows)
        Me.GroupBox2.Controls.Add(Me.CHKOutlinetask)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 179)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(510, 82)
        Me.GroupBox2.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.RBUseCustomSymbology)
        Me.GroupBox3.Controls.Add(Me.BTNCustomizeCustom)
        Me.GroupBox3.Controls.Add(Me.RBUseStandardSymbology)
        Me.GroupBox3.Controls.Add(Me.BTNCustomizeStandard)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 267)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(510, 56)
        Me.GroupBox3.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.WIZHELPBUTTON)
        Me.Panel1.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel1.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel1.Location = New System.Drawing.Point(0, 333)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 44)
        Me.Panel1.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 21)
        Me.Label1.TabIndex = 0
        '
        'FormLinkToProjectTasks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(535, 369)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLinkToProjectTasks"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.TopMost = True
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CHKUseKeyedUniqueID As System.Windows.Forms.CheckBox
    Friend WithEvents TBKeyedUniqueID As System.Windows.Forms.TextBox
    Public WithEvents CBrefreshwith As System.Windows.Forms.ComboBox
    Public WithEvents CBNickname As System.Windows.Forms.ComboBox
    Friend WithEvents CHKTagTaskRows As System.Windows.Forms.CheckBox
    Friend WithEvents CHKOutlinetask As System.Windows.Forms.CheckBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents TagWithLabel As System.Windows.Forms.Label
    Friend WithEvents RBUseStandardSymbology As System.Windows.Forms.RadioButton
    Friend WithEvents RBUseCustomSymbology As System.Windows.Forms.RadioButton
    Friend WithEvents BTNCustomizeStandard As System.Windows.Forms.Button
    Friend WithEvents CHKAddSymbology As System.Windows.Forms.CheckBox
    Friend WithEvents BTNCustomizeCustom As System.Windows.Forms.Button
    Friend WithEvents RBAddAllOnSelectedRow As System.Windows.Forms.RadioButton
    Friend WithEvents CHKIgnoreTimes As System.Windows.Forms.CheckBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZHELPBUTTON As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents RBInsertNewTaskRows As System.Windows.Forms.RadioButton

End Class
