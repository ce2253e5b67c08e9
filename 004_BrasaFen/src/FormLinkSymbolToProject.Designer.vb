<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLinkSymbolToProject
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLinkSymbolToProject))
        Me.CHKUseKeyedUniqueID = New System.Windows.Forms.CheckBox()
        Me.TBKeyedUniqueID = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CBNickname = New System.Windows.Forms.ComboBox()
        Me.CBSymbolNote = New System.Windows.Forms.ComboBox()
        Me.LabelSymbolNote = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CBSymbolText3 = New System.Windows.Forms.ComboBox()
        Me.CBSymbolText2 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CHKUpdateSymbolText = New System.Windows.Forms.CheckBox()
        Me.CBSymbolText = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CBrefreshwith = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CBAllDateFields = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.WIZHELPBUTTON = New System.Windows.Forms.Button()
        Me.WIZBUTTONTAG = New System.Windows.Forms.Button()
        Me.WIZBUTTONTAGANDUPDATE = New System.Windows.Forms.Button()
        Me.WIZBUTTONCANCEL = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.GroupBox1_Heading = New System.Windows.Forms.Label()
        Me.GroupBox1_Rule = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.GroupBox2_Heading = New System.Windows.Forms.Label()
        Me.GroupBox2_Rule = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CHKUseKeyedUniqueID
        '
        Me.CHKUseKeyedUniqueID.AutoSize = True
        Me.CHKUseKeyedUniqueID.Font = New System.Drawing.Font("Calibri", 10.25!)
        Me.CHKUseKeyedUniqueID.Location = New System.Drawing.Point(316, 68)
        Me.CHKUseKeyedUniqueID.Name = "CHKUseKeyedUniqueID"
        Me.CHKUseKeyedUniqueID.Size = New System.Drawing.Size(137, 21)
        Me.CHKUseKeyedUniqueID.TabIndex = 6
        Me.CHKUseKeyedUniqueID.Text = "Use ID keyed below"
        Me.ToolTip1.SetToolTip(Me.CHKUseKeyedUniqueID, "Use the unique ID typed below rather than the task currently selected in Project.")
        Me.CHKUseKeyedUniqueID.UseVisualStyleBackColor = True
        '
        'TBKeyedUniqueID
        '
        Me.TBKeyedUniqueID.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TBKeyedUniqueID.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TBKeyedUniqueID.Location = New System.Drawing.Point(316, 92)
        Me.TBKeyedUniqueID.Name = "TBKeyedUniqueID"
        Me.TBKeyedUniqueID.Size = New System.Drawing.Size(107, 23)
        Me.TBKeyedUniqueID.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.TBKeyedUniqueID, "The Microsoft Project unique ID to link this symbol to.")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 10.25!)
        Me.Label7.Location = New System.Drawing.Point(7, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 17)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Nickname"
        '
        'CBNickname
        '
        Me.CBNickname.BackColor = System.Drawing.SystemColors.Window
        Me.CBNickname.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBNickname.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBNickname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBNickname.Location = New System.Drawing.Point(81, 96)
        Me.CBNickname.Name = "CBNickname"
        Me.CBNickname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBNickname.Size = New System.Drawing.Size(217, 21)
        Me.CBNickname.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.CBNickname, "Used when refreshing from multiple files.")
        '
        'CBSymbolNote
        '
        Me.CBSymbolNote.BackColor = System.Drawing.SystemColors.Window
        Me.CBSymbolNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBSymbolNote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSymbolNote.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBSymbolNote.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBSymbolNote.Location = New System.Drawing.Point(127, 133)
        Me.CBSymbolNote.Name = "CBSymbolNote"
        Me.CBSymbolNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBSymbolNote.Size = New System.Drawing.Size(217, 21)
        Me.CBSymbolNote.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.CBSymbolNote, "The field in Microsoft Project you want to use for this symbol's note in Mileston" &
        "es.")
        '
        'LabelSymbolNote
        '
        Me.LabelSymbolNote.AutoSize = True
        Me.LabelSymbolNote.Font = New System.Drawing.Font("Calibri", 10.25!)
        Me.LabelSymbolNote.Location = New System.Drawing.Point(38, 136)
        Me.LabelSymbolNote.Name = "LabelSymbolNote"
        Me.LabelSymbolNote.Size = New System.Drawing.Size(79, 17)
        Me.LabelSymbolNote.TabIndex = 19
        Me.LabelSymbolNote.Text = "Symbol Note"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 10.25!)
        Me.Label5.Location = New System.Drawing.Point(6, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 17)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Symbol Text Line 3"
        '
        'CBSymbolText3
        '
        Me.CBSymbolText3.BackColor = System.Drawing.SystemColors.Window
        Me.CBSymbolText3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBSymbolText3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSymbolText3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBSymbolText3.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBSymbolText3.Location = New System.Drawing.Point(127, 99)
        Me.CBSymbolText3.Name = "CBSymbolText3"
        Me.CBSymbolText3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBSymbolText3.Size = New System.Drawing.Size(217, 21)
        Me.CBSymbolText3.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.CBSymbolText3, "The field in Microsoft Project you want to use for the third line of symbol text " &
        "in Milestones.")
        '
        'CBSymbolText2
        '
        Me.CBSymbolText2.BackColor = System.Drawing.SystemColors.Window
        Me.CBSymbolText2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBSymbolText2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSymbolText2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBSymbolText2.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBSymbolText2.Location = New System.Drawing.Point(127, 65)
        Me.CBSymbolText2.Name = "CBSymbolText2"
        Me.CBSymbolText2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBSymbolText2.Size = New System.Drawing.Size(217, 21)
        Me.CBSymbolText2.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.CBSymbolText2, "The field in Microsoft Project you want to use for the second line of symbol text" &
        " in Milestones.")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 10.25!)
        Me.Label4.Location = New System.Drawing.Point(6, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 17)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Symbol Text Line 2"
        '
        'CHKUpdateSymbolText
        '
        Me.CHKUpdateSymbolText.AutoSize = True
        Me.CHKUpdateSymbolText.Font = New System.Drawing.Font("Calibri", 10.25!)
        Me.CHKUpdateSymbolText.Location = New System.Drawing.Point(362, 35)
        Me.CHKUpdateSymbolText.Name = "CHKUpdateSymbolText"
        Me.CHKUpdateSymbolText.Size = New System.Drawing.Size(117, 21)
        Me.CHKUpdateSymbolText.TabIndex = 14
        Me.CHKUpdateSymbolText.Text = "Tag Symbol Text"
        Me.ToolTip1.SetToolTip(Me.CHKUpdateSymbolText, "Add symbol text tag overrides to the symbol tag in Milestones.")
        Me.CHKUpdateSymbolText.UseVisualStyleBackColor = True
        '
        'CBSymbolText
        '
        Me.CBSymbolText.BackColor = System.Drawing.SystemColors.Window
        Me.CBSymbolText.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBSymbolText.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSymbolText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBSymbolText.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBSymbolText.Location = New System.Drawing.Point(127, 31)
        Me.CBSymbolText.Name = "CBSymbolText"
        Me.CBSymbolText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBSymbolText.Size = New System.Drawing.Size(217, 21)
        Me.CBSymbolText.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.CBSymbolText, "The field in Microsoft Project you want to use for the first line of symbol text " &
        "in Milestones.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 10.25!)
        Me.Label3.Location = New System.Drawing.Point(6, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Symbol Text Line 1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 10.25!)
        Me.Label2.Location = New System.Drawing.Point(9, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "ID for tag"
        '
        'CBrefreshwith
        '
        Me.CBrefreshwith.BackColor = System.Drawing.SystemColors.Window
        Me.CBrefreshwith.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBrefreshwith.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBrefreshwith.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBrefreshwith.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "GUID", "WBS", "Number1", "Number2", "Number3", "Number4", "Number5", "Number6", "Number7", "Number8", "Number9", "Number10", "Number11", "Number12", "Number13", "Number14", "Number15", "Number16", "Number17", "Number18", "Number19", "Number20"})
        Me.CBrefreshwith.Location = New System.Drawing.Point(81, 65)
        Me.CBrefreshwith.Name = "CBrefreshwith"
        Me.CBrefreshwith.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBrefreshwith.Size = New System.Drawing.Size(217, 21)
        Me.CBrefreshwith.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CBrefreshwith, "The ID field in Microsoft Project you want to associate with the milestone symbol" &
        "s in Milestones.")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Calibri", 10.25!)
        Me.Label6.Location = New System.Drawing.Point(6, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 17)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Date Field"
        '
        'CBAllDateFields
        '
        Me.CBAllDateFields.BackColor = System.Drawing.SystemColors.Window
        Me.CBAllDateFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBAllDateFields.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBAllDateFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBAllDateFields.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CBAllDateFields.Items.AddRange(New Object() {"Actual Start", "Actual Finish", "Baseline Start", "Baseline Finish", "Start", "Finish", "-------------", "Baseline Finish", "Baseline 1 Finish", "Baseline 2 Finish", "Baseline 3 Finish", "Baseline 4 Finish", "Baseline 5 Finish", "Baseline 6 Finish", "Baseline 7 Finish", "Baseline 8 Finish", "Baseline 9 Finish", "Baseline 10 Finish", "Baseline Start", "Baseline 1 Start", "Baseline 2 Start", "Baseline 3 Start", "Baseline 4 Start", "Baseline 5 Start", "Baseline 6 Start", "Baseline 7 Start", "Baseline 8 Start", "Baseline 9 Start", "Baseline 10 Start", "Date 1", "Date 2", "Date 3", "Date 4", "Date 5", "Date 6", "Date 7", "Date 8", "Date 9", "Date 10", "Deadline", "Early Finish", "Early Start", "Finish", "Finish 1", "Finish 2", "Finish 3", "Finish 4", "Finish 5", "Finish 6", "Finish 7", "Finish 8", "Finish 9", "Finish 10", "Late Finish", "Late Start", "Preleveled Finish", "Preleveled Start", "Start", "Start 1", "Start 2", "Start 3", "Start 4", "Start 5", "Start 6", "Start 7", "Start 8", "Start 9", "Start 10"})
        Me.CBAllDateFields.Location = New System.Drawing.Point(81, 31)
        Me.CBAllDateFields.Name = "CBAllDateFields"
        Me.CBAllDateFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBAllDateFields.Size = New System.Drawing.Size(217, 21)
        Me.CBAllDateFields.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CBAllDateFields, "The Microsoft Project date field you want to link to the symbol in Milestones.")
        '
        'WIZHELPBUTTON
        '
        Me.WIZHELPBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZHELPBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZHELPBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZHELPBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZHELPBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZHELPBUTTON.Location = New System.Drawing.Point(20, 3)
        Me.WIZHELPBUTTON.Name = "WIZHELPBUTTON"
        Me.WIZHELPBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZHELPBUTTON.TabIndex = 21
        Me.WIZHELPBUTTON.Text = "help"
        Me.ToolTip1.SetToolTip(Me.WIZHELPBUTTON, "Get help for this screen.")
        Me.WIZHELPBUTTON.UseVisualStyleBackColor = False
        '
        'WIZBUTTONTAG
        '
        Me.WIZBUTTONTAG.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZBUTTONTAG.FlatAppearance.BorderSize = 0
        Me.WIZBUTTONTAG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZBUTTONTAG.Font = New System.Drawing.Font("Calibri", 12.0!)
        Me.WIZBUTTONTAG.ForeColor = System.Drawing.Color.Black
        Me.WIZBUTTONTAG.Location = New System.Drawing.Point(344, 3)
        Me.WIZBUTTONTAG.Name = "WIZBUTTONTAG"
        Me.WIZBUTTONTAG.Size = New System.Drawing.Size(60, 29)
        Me.WIZBUTTONTAG.TabIndex = 23
        Me.WIZBUTTONTAG.Text = "tag"
        Me.ToolTip1.SetToolTip(Me.WIZBUTTONTAG, "Tag this symbol with the Microsoft Project task, so a later refresh can find it.")
        Me.WIZBUTTONTAG.UseVisualStyleBackColor = False
        '
        'WIZBUTTONTAGANDUPDATE
        '
        Me.WIZBUTTONTAGANDUPDATE.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZBUTTONTAGANDUPDATE.FlatAppearance.BorderSize = 0
        Me.WIZBUTTONTAGANDUPDATE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZBUTTONTAGANDUPDATE.Font = New System.Drawing.Font("Calibri", 12.0!)
        Me.WIZBUTTONTAGANDUPDATE.ForeColor = System.Drawing.Color.Black
        Me.WIZBUTTONTAGANDUPDATE.Location = New System.Drawing.Point(161, 3)
        Me.WIZBUTTONTAGANDUPDATE.Name = "WIZBUTTONTAGANDUPDATE"
        Me.WIZBUTTONTAGANDUPDATE.Size = New System.Drawing.Size(130, 29)
        Me.WIZBUTTONTAGANDUPDATE.TabIndex = 22
        Me.WIZBUTTONTAGANDUPDATE.Text = "tag and update"
        Me.ToolTip1.SetToolTip(Me.WIZBUTTONTAGANDUPDATE, "Tag this symbol with the task and update it from the task now.")
        Me.WIZBUTTONTAGANDUPDATE.UseVisualStyleBackColor = False
        '
        'WIZBUTTONCANCEL
        '
        Me.WIZBUTTONCANCEL.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZBUTTONCANCEL.FlatAppearance.BorderSize = 0
        Me.WIZBUTTONCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZBUTTONCANCEL.Font = New System.Drawing.Font("Calibri", 12.0!)
        Me.WIZBUTTONCANCEL.ForeColor = System.Drawing.Color.Black
        Me.WIZBUTTONCANCEL.Location = New System.Drawing.Point(457, 3)
        Me.WIZBUTTONCANCEL.Name = "WIZBUTTONCANCEL"
        Me.WIZBUTTONCANCEL.Size = New System.Drawing.Size(67, 29)
        Me.WIZBUTTONCANCEL.TabIndex = 24
        Me.WIZBUTTONCANCEL.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZBUTTONCANCEL, "Close this window without keeping the changes.")
        Me.WIZBUTTONCANCEL.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 12.25!)
        Me.Label8.Location = New System.Drawing.Point(19, 211)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(0, 21)
        Me.Label8.TabIndex = 11
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(-4, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(544, 37)
        Me.Panel1.TabIndex = 25
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(13, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(308, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Link a symbol to a selected Project task"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CBAllDateFields)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CBrefreshwith)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.CBNickname)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TBKeyedUniqueID)
        Me.GroupBox1.Controls.Add(Me.CHKUseKeyedUniqueID)
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Heading)
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Rule)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 44)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(508, 148)
        Me.GroupBox1.TabIndex = 26
        '
        'GroupBox1_Heading
        '
        Me.GroupBox1_Heading.AutoSize = True
        Me.GroupBox1_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1_Heading.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox1_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox1_Heading.Name = "GroupBox1_Heading"
        Me.GroupBox1_Heading.Size = New System.Drawing.Size(120, 17)
        Me.GroupBox1_Heading.TabIndex = 990
        Me.GroupBox1_Heading.Text = "Date and ID fields"
        '
        'GroupBox1_Rule
        '
        Me.GroupBox1_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox1_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GroupBox1_Rule.Name = "GroupBox1_Rule"
        Me.GroupBox1_Rule.Size = New System.Drawing.Size(500, 1)
        Me.GroupBox1_Rule.TabIndex = 991
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.CBSymbolText)
        Me.GroupBox2.Controls.Add(Me.CHKUpdateSymbolText)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.CBSymbolText2)
        Me.GroupBox2.Controls.Add(Me.CBSymbolText3)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.LabelSymbolNote)
        Me.GroupBox2.Controls.Add(Me.CBSymbolNote)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Heading)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Rule)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 198)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(508, 163)
        Me.GroupBox2.TabIndex = 27
        '
        'GroupBox2_Heading
        '
        Me.GroupBox2_Heading.AutoSize = True
        Me.GroupBox2_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2_Heading.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox2_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox2_Heading.Name = "GroupBox2_Heading"
        Me.GroupBox2_Heading.Size = New System.Drawing.Size(131, 17)
        Me.GroupBox2_Heading.TabIndex = 990
        Me.GroupBox2_Heading.Text = "Text and note fields"
        '
        'GroupBox2_Rule
        '
        Me.GroupBox2_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox2_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GroupBox2_Rule.Name = "GroupBox2_Rule"
        Me.GroupBox2_Rule.Size = New System.Drawing.Size(500, 1)
        Me.GroupBox2_Rule.TabIndex = 991
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZBUTTONCANCEL)
        Me.Panel2.Controls.Add(Me.WIZHELPBUTTON)
        Me.Panel2.Controls.Add(Me.WIZBUTTONTAGANDUPDATE)
        Me.Panel2.Controls.Add(Me.WIZBUTTONTAG)
        Me.Panel2.Location = New System.Drawing.Point(-4, 367)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(544, 46)
        Me.Panel2.TabIndex = 26
        '
        'FormLinkSymbolToProject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(540, 413)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label8)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLinkSymbolToProject"
        Me.Text = "  "
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CHKUseKeyedUniqueID As CheckBox
    Friend WithEvents TBKeyedUniqueID As TextBox
    Friend WithEvents Label7 As Label
    Public WithEvents CBNickname As ComboBox
    Public WithEvents ToolTip1 As ToolTip
    Public WithEvents CBSymbolNote As ComboBox
    Friend WithEvents LabelSymbolNote As Label
    Friend WithEvents Label5 As Label
    Public WithEvents CBSymbolText3 As ComboBox
    Public WithEvents CBSymbolText2 As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents CHKUpdateSymbolText As CheckBox
    Public WithEvents CBSymbolText As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Public WithEvents CBrefreshwith As ComboBox
    Friend WithEvents Label6 As Label
    Public WithEvents CBAllDateFields As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents WIZHELPBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZBUTTONTAGANDUPDATE As System.Windows.Forms.Button
    Friend WithEvents WIZBUTTONTAG As System.Windows.Forms.Button
    Friend WithEvents WIZBUTTONCANCEL As System.Windows.Forms.Button
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents GroupBox1_Heading As Label
    Friend WithEvents GroupBox1_Rule As Panel
    Friend WithEvents GroupBox2 As Panel
    Friend WithEvents GroupBox2_Heading As Label
    Friend WithEvents GroupBox2_Rule As Panel
    Friend WithEvents Panel2 As Panel
End Class
