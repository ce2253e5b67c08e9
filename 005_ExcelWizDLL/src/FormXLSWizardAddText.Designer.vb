<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSWizardAddText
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSWizardAddText))
        Me.CHKShowNotesOnSchedule = New System.Windows.Forms.CheckBox()
        Me.LBL_NoteConnector = New System.Windows.Forms.Label()
        Me.CBNoteConnector = New System.Windows.Forms.ComboBox()
        Me.CHKNoteFrame = New System.Windows.Forms.CheckBox()
        Me.CHKStaggerNotes = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CBSymbolNoteFinish = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CBFinishSymbolTextLine1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CBFinishSymbolTextLine2 = New System.Windows.Forms.ComboBox()
        Me.CBFinishSymbolTextLine3 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CBStartSymbolNote = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CBStartSymbolTextLine3 = New System.Windows.Forms.ComboBox()
        Me.CBStartSymbolTextLine2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CBStartSymbolTextLine1 = New System.Windows.Forms.ComboBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_MakeChart = New System.Windows.Forms.Button()
        Me.BTN_Finish = New System.Windows.Forms.Button()
        Me.BTN_Back = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'CHKShowNotesOnSchedule
        '
        Me.CHKShowNotesOnSchedule.AutoSize = True
        Me.CHKShowNotesOnSchedule.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.CHKShowNotesOnSchedule.Location = New System.Drawing.Point(41, 184)
        Me.CHKShowNotesOnSchedule.Name = "CHKShowNotesOnSchedule"
        Me.CHKShowNotesOnSchedule.Size = New System.Drawing.Size(94, 21)
        Me.CHKShowNotesOnSchedule.TabIndex = 18
        Me.CHKShowNotesOnSchedule.Text = "Show notes"
        Me.ToolTip1.SetToolTip(Me.CHKShowNotesOnSchedule, "Print the symbol notes on the schedule rather than keeping them hidden.")
        Me.CHKShowNotesOnSchedule.UseVisualStyleBackColor = True
        '
        'LBL_NoteConnector
        '
        Me.LBL_NoteConnector.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.LBL_NoteConnector.Location = New System.Drawing.Point(129, 186)
        Me.LBL_NoteConnector.Name = "LBL_NoteConnector"
        Me.LBL_NoteConnector.Size = New System.Drawing.Size(86, 18)
        Me.LBL_NoteConnector.TabIndex = 30
        Me.LBL_NoteConnector.Text = "Connector"
        Me.LBL_NoteConnector.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBNoteConnector
        '
        Me.CBNoteConnector.BackColor = System.Drawing.SystemColors.Window
        Me.CBNoteConnector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBNoteConnector.FormattingEnabled = True
        Me.CBNoteConnector.Location = New System.Drawing.Point(221, 183)
        Me.CBNoteConnector.Name = "CBNoteConnector"
        Me.CBNoteConnector.Size = New System.Drawing.Size(104, 24)
        Me.CBNoteConnector.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.CBNoteConnector, "The line drawn from a note to its symbol.")
        '
        'CHKNoteFrame
        '
        Me.CHKNoteFrame.AutoSize = True
        Me.CHKNoteFrame.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.CHKNoteFrame.Location = New System.Drawing.Point(340, 184)
        Me.CHKNoteFrame.Name = "CHKNoteFrame"
        Me.CHKNoteFrame.Size = New System.Drawing.Size(113, 21)
        Me.CHKNoteFrame.TabIndex = 32
        Me.CHKNoteFrame.Text = "Frame"
        Me.ToolTip1.SetToolTip(Me.CHKNoteFrame, "Draw each note with a frame.")
        Me.CHKNoteFrame.UseVisualStyleBackColor = True
        '
        'CHKStaggerNotes
        '
        Me.CHKStaggerNotes.AutoSize = True
        Me.CHKStaggerNotes.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.CHKStaggerNotes.Location = New System.Drawing.Point(467, 184)
        Me.CHKStaggerNotes.Name = "CHKStaggerNotes"
        Me.CHKStaggerNotes.Size = New System.Drawing.Size(109, 21)
        Me.CHKStaggerNotes.TabIndex = 33
        Me.CHKStaggerNotes.Text = "Stagger notes"
        Me.ToolTip1.SetToolTip(Me.CHKStaggerNotes, "Place the notes alternately above and below their symbols, near and then farther " &
        "away, so neighboring notes do not crowd each other.")
        Me.CHKStaggerNotes.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(324, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(53, 18)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Note:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBSymbolNoteFinish
        '
        Me.CBSymbolNoteFinish.BackColor = System.Drawing.SystemColors.Window
        Me.CBSymbolNoteFinish.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBSymbolNoteFinish.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.CBSymbolNoteFinish.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBSymbolNoteFinish.Location = New System.Drawing.Point(381, 102)
        Me.CBSymbolNoteFinish.Name = "CBSymbolNoteFinish"
        Me.CBSymbolNoteFinish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBSymbolNoteFinish.Size = New System.Drawing.Size(219, 21)
        Me.CBSymbolNoteFinish.TabIndex = 17
        Me.CBSymbolNoteFinish.Tag = "cbSymbolText2"
        Me.CBSymbolNoteFinish.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBSymbolNoteFinish, "The spreadsheet column to attach as a note on each finish symbol.")
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(324, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(53, 18)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Line 3:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(324, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(53, 18)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Line 2:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBFinishSymbolTextLine1
        '
        Me.CBFinishSymbolTextLine1.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBFinishSymbolTextLine1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.CBFinishSymbolTextLine1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine1.Location = New System.Drawing.Point(381, 33)
        Me.CBFinishSymbolTextLine1.Name = "CBFinishSymbolTextLine1"
        Me.CBFinishSymbolTextLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBFinishSymbolTextLine1.Size = New System.Drawing.Size(219, 21)
        Me.CBFinishSymbolTextLine1.TabIndex = 5
        Me.CBFinishSymbolTextLine1.Tag = ""
        Me.CBFinishSymbolTextLine1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine1, "The spreadsheet column to print as the first line of text beside each finish symb" &
        "ol.")
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(324, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(53, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Line 1:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBFinishSymbolTextLine2
        '
        Me.CBFinishSymbolTextLine2.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBFinishSymbolTextLine2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.CBFinishSymbolTextLine2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine2.Location = New System.Drawing.Point(381, 56)
        Me.CBFinishSymbolTextLine2.Name = "CBFinishSymbolTextLine2"
        Me.CBFinishSymbolTextLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBFinishSymbolTextLine2.Size = New System.Drawing.Size(219, 21)
        Me.CBFinishSymbolTextLine2.TabIndex = 9
        Me.CBFinishSymbolTextLine2.Tag = ""
        Me.CBFinishSymbolTextLine2.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine2, "The spreadsheet column to print as the second line of text beside each finish sym" &
        "bol.")
        '
        'CBFinishSymbolTextLine3
        '
        Me.CBFinishSymbolTextLine3.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBFinishSymbolTextLine3.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.CBFinishSymbolTextLine3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine3.Location = New System.Drawing.Point(381, 79)
        Me.CBFinishSymbolTextLine3.Name = "CBFinishSymbolTextLine3"
        Me.CBFinishSymbolTextLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBFinishSymbolTextLine3.Size = New System.Drawing.Size(219, 21)
        Me.CBFinishSymbolTextLine3.TabIndex = 13
        Me.CBFinishSymbolTextLine3.Tag = ""
        Me.CBFinishSymbolTextLine3.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine3, "The spreadsheet column to print as the third line of text beside each finish symb" &
        "ol.")
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(15, 82)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(53, 18)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Line 3:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBStartSymbolNote
        '
        Me.CBStartSymbolNote.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolNote.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.CBStartSymbolNote.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolNote.Location = New System.Drawing.Point(68, 104)
        Me.CBStartSymbolNote.Name = "CBStartSymbolNote"
        Me.CBStartSymbolNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolNote.Size = New System.Drawing.Size(219, 21)
        Me.CBStartSymbolNote.TabIndex = 15
        Me.CBStartSymbolNote.Tag = "cbSymbolText1"
        Me.CBStartSymbolNote.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolNote, "The spreadsheet column to attach as a note on each start symbol.")
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(15, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(53, 18)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Note:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(15, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(53, 18)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Line 2:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBStartSymbolTextLine3
        '
        Me.CBStartSymbolTextLine3.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolTextLine3.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.CBStartSymbolTextLine3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine3.Location = New System.Drawing.Point(68, 81)
        Me.CBStartSymbolTextLine3.Name = "CBStartSymbolTextLine3"
        Me.CBStartSymbolTextLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolTextLine3.Size = New System.Drawing.Size(219, 21)
        Me.CBStartSymbolTextLine3.TabIndex = 11
        Me.CBStartSymbolTextLine3.Tag = ""
        Me.CBStartSymbolTextLine3.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine3, "The spreadsheet column to print as the third line of text beside each start symbo" &
        "l.")
        '
        'CBStartSymbolTextLine2
        '
        Me.CBStartSymbolTextLine2.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolTextLine2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.CBStartSymbolTextLine2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine2.Location = New System.Drawing.Point(68, 58)
        Me.CBStartSymbolTextLine2.Name = "CBStartSymbolTextLine2"
        Me.CBStartSymbolTextLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolTextLine2.Size = New System.Drawing.Size(219, 21)
        Me.CBStartSymbolTextLine2.TabIndex = 7
        Me.CBStartSymbolTextLine2.Tag = ""
        Me.CBStartSymbolTextLine2.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine2, "The spreadsheet column to print as the second line of text beside each start symb" &
        "ol.")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(15, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(53, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Line 1:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBStartSymbolTextLine1
        '
        Me.CBStartSymbolTextLine1.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolTextLine1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.CBStartSymbolTextLine1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine1.Location = New System.Drawing.Point(68, 35)
        Me.CBStartSymbolTextLine1.Name = "CBStartSymbolTextLine1"
        Me.CBStartSymbolTextLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolTextLine1.Size = New System.Drawing.Size(219, 21)
        Me.CBStartSymbolTextLine1.TabIndex = 2
        Me.CBStartSymbolTextLine1.Tag = ""
        Me.CBStartSymbolTextLine1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine1, "The spreadsheet column to print as the first line of text beside each start symbo" &
        "l.")
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.White
        Me.PictureBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox5.ErrorImage = Nothing
        Me.PictureBox5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PictureBox5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.InitialImage = CType(resources.GetObject("PictureBox5.InitialImage"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(304, 123)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictureBox5.Size = New System.Drawing.Size(272, 201)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 2
        Me.PictureBox5.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(90, 52)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(435, 280)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Cancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Cancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.BTN_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Cancel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Cancel.ForeColor = System.Drawing.Color.Black
        Me.BTN_Cancel.Location = New System.Drawing.Point(186, 1)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(88, 29)
        Me.BTN_Cancel.TabIndex = 2
        Me.BTN_Cancel.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.BTN_Cancel, "Close the wizard without building a chart.")
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_MakeChart
        '
        Me.BTN_MakeChart.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_MakeChart.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_MakeChart.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.BTN_MakeChart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_MakeChart.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_MakeChart.ForeColor = System.Drawing.Color.Black
        Me.BTN_MakeChart.Location = New System.Drawing.Point(516, 1)
        Me.BTN_MakeChart.Name = "BTN_MakeChart"
        Me.BTN_MakeChart.Size = New System.Drawing.Size(88, 29)
        Me.BTN_MakeChart.TabIndex = 1
        Me.BTN_MakeChart.Text = "make chart"
        Me.ToolTip1.SetToolTip(Me.BTN_MakeChart, "Build the chart now, using the settings on this page.")
        Me.BTN_MakeChart.UseVisualStyleBackColor = False
        '
        'BTN_Finish
        '
        Me.BTN_Finish.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Finish.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Finish.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Finish.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Finish.ForeColor = System.Drawing.Color.Black
        Me.BTN_Finish.Location = New System.Drawing.Point(351, 1)
        Me.BTN_Finish.Name = "BTN_Finish"
        Me.BTN_Finish.Size = New System.Drawing.Size(88, 29)
        Me.BTN_Finish.TabIndex = 3
        Me.BTN_Finish.Text = "make chart"
        Me.ToolTip1.SetToolTip(Me.BTN_Finish, "Build the chart now with the settings so far, skipping the pages that follow.")
        Me.BTN_Finish.UseVisualStyleBackColor = False
        '
        'BTN_Back
        '
        Me.BTN_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Back.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Back.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.BTN_Back.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Back.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Back.ForeColor = System.Drawing.Color.Black
        Me.BTN_Back.Location = New System.Drawing.Point(21, 1)
        Me.BTN_Back.Name = "BTN_Back"
        Me.BTN_Back.Size = New System.Drawing.Size(88, 29)
        Me.BTN_Back.TabIndex = 0
        Me.BTN_Back.Text = "back"
        Me.ToolTip1.SetToolTip(Me.BTN_Back, "Go back to the previous page.")
        Me.BTN_Back.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(627, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(9, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(293, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Add symbol text and notes"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.BTN_Finish)
        Me.Panel2.Controls.Add(Me.BTN_Cancel)
        Me.Panel2.Controls.Add(Me.BTN_Back)
        Me.Panel2.Controls.Add(Me.BTN_MakeChart)
        Me.Panel2.Location = New System.Drawing.Point(0, 574)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(627, 37)
        Me.Panel2.TabIndex = 4
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.LBL_NoteConnector)
        Me.GroupBox3.Controls.Add(Me.CBNoteConnector)
        Me.GroupBox3.Controls.Add(Me.CHKNoteFrame)
        Me.GroupBox3.Controls.Add(Me.CHKStaggerNotes)
        Me.GroupBox3.Controls.Add(Me.CHKShowNotesOnSchedule)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.CBSymbolNoteFinish)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.CBStartSymbolTextLine1)
        Me.GroupBox3.Controls.Add(Me.CBStartSymbolNote)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.CBFinishSymbolTextLine1)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.CBStartSymbolTextLine2)
        Me.GroupBox3.Controls.Add(Me.CBFinishSymbolTextLine2)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.CBFinishSymbolTextLine3)
        Me.GroupBox3.Controls.Add(Me.CBStartSymbolTextLine3)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 338)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(614, 220)
        Me.GroupBox3.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(38, 163)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(86, 18)
        Me.Label10.TabIndex = 996
        Me.Label10.Text = "Note display"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(329, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(137, 18)
        Me.Label13.TabIndex = 995
        Me.Label13.Text = "Finish text and notes"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(23, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(129, 18)
        Me.Label12.TabIndex = 994
        Me.Label12.Text = "Start text and notes"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Silver
        Me.GroupBox2.Location = New System.Drawing.Point(13, 340)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(604, 1)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'FormXLSWizardAddText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(627, 611)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox1)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSWizardAddText"
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CHKShowNotesOnSchedule As CheckBox
    Friend WithEvents LBL_NoteConnector As Label
    Friend WithEvents CBNoteConnector As ComboBox
    Friend WithEvents CHKNoteFrame As CheckBox
    Friend WithEvents CHKStaggerNotes As CheckBox
    Public WithEvents PictureBox5 As PictureBox
    Public WithEvents Label5 As Label
    Public WithEvents CBSymbolNoteFinish As ComboBox
    Public WithEvents Label8 As Label
    Public WithEvents Label7 As Label
    Public WithEvents CBFinishSymbolTextLine1 As ComboBox
    Public WithEvents Label3 As Label
    Public WithEvents CBFinishSymbolTextLine2 As ComboBox
    Public WithEvents CBFinishSymbolTextLine3 As ComboBox
    Public WithEvents Label9 As Label
    Public WithEvents CBStartSymbolNote As ComboBox
    Public WithEvents Label4 As Label
    Public WithEvents Label6 As Label
    Public WithEvents CBStartSymbolTextLine3 As ComboBox
    Public WithEvents CBStartSymbolTextLine2 As ComboBox
    Public WithEvents Label2 As Label
    Public WithEvents CBStartSymbolTextLine1 As ComboBox
    Public WithEvents PictureBox1 As PictureBox
    Friend WithEvents BTN_Cancel As Button
    Friend WithEvents BTN_MakeChart As Button
    Friend WithEvents BTN_Finish As Button
    Friend WithEvents BTN_Back As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents GroupBox3 As Panel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label10 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents GroupBox2 As GroupBox
End Class
