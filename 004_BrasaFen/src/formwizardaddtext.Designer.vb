<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardAddText
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents CBFinishSymbolTextLine3 As System.Windows.Forms.ComboBox
	Public WithEvents CBFinishSymbolTextLine2 As System.Windows.Forms.ComboBox
	Public WithEvents CBFinishSymbolTextLine1 As System.Windows.Forms.ComboBox
	Friend WithEvents LBL_NoteConnector As System.Windows.Forms.Label
	Friend WithEvents CBNoteConnector As System.Windows.Forms.ComboBox
	Friend WithEvents CHKNoteFrame As System.Windows.Forms.CheckBox
	Public WithEvents CBSymbolNoteFinish As System.Windows.Forms.ComboBox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents PictureBox5 As System.Windows.Forms.PictureBox
	Friend WithEvents NEXTBUTTON As System.Windows.Forms.Button
	Friend WithEvents BACKBUTTON As System.Windows.Forms.Button
	Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
	Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
	Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
	Friend WithEvents CHKStaggerNotes As System.Windows.Forms.CheckBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents CBStartSymbolNote As System.Windows.Forms.ComboBox
	Friend WithEvents CHKShowNotesOnSchedule As System.Windows.Forms.CheckBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents CBStartSymbolTextLine3 As System.Windows.Forms.ComboBox
	Public WithEvents CBStartSymbolTextLine2 As System.Windows.Forms.ComboBox
	Public WithEvents CBStartSymbolTextLine1 As System.Windows.Forms.ComboBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardAddText))
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.CBFinishSymbolTextLine3 = New System.Windows.Forms.ComboBox()
		Me.CBFinishSymbolTextLine2 = New System.Windows.Forms.ComboBox()
		Me.CBFinishSymbolTextLine1 = New System.Windows.Forms.ComboBox()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.CBNoteConnector = New System.Windows.Forms.ComboBox()
		Me.CHKNoteFrame = New System.Windows.Forms.CheckBox()
		Me.CBSymbolNoteFinish = New System.Windows.Forms.ComboBox()
		Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
		Me.NEXTBUTTON = New System.Windows.Forms.Button()
		Me.BACKBUTTON = New System.Windows.Forms.Button()
		Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
		Me.CHKStaggerNotes = New System.Windows.Forms.CheckBox()
		Me.CBStartSymbolNote = New System.Windows.Forms.ComboBox()
		Me.CHKShowNotesOnSchedule = New System.Windows.Forms.CheckBox()
		Me.CBStartSymbolTextLine3 = New System.Windows.Forms.ComboBox()
		Me.CBStartSymbolTextLine2 = New System.Windows.Forms.ComboBox()
		Me.CBStartSymbolTextLine1 = New System.Windows.Forms.ComboBox()
		Me.LBL_NoteConnector = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.PictureBox5 = New System.Windows.Forms.PictureBox()
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(330, 440)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(53, 18)
		Me.Label8.TabIndex = 4
		Me.Label8.Text = "Line 3:"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(330, 417)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(53, 18)
		Me.Label7.TabIndex = 2
		Me.Label7.Text = "Line 2:"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(330, 394)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(53, 18)
		Me.Label3.TabIndex = 0
		Me.Label3.Text = "Line 1:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'CBFinishSymbolTextLine3
		'
		Me.CBFinishSymbolTextLine3.BackColor = System.Drawing.SystemColors.Window
		Me.CBFinishSymbolTextLine3.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBFinishSymbolTextLine3.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.CBFinishSymbolTextLine3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBFinishSymbolTextLine3.Location = New System.Drawing.Point(387, 439)
		Me.CBFinishSymbolTextLine3.Name = "CBFinishSymbolTextLine3"
		Me.CBFinishSymbolTextLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBFinishSymbolTextLine3.Size = New System.Drawing.Size(219, 25)
		Me.CBFinishSymbolTextLine3.TabIndex = 5
		Me.CBFinishSymbolTextLine3.Tag = ""
		Me.CBFinishSymbolTextLine3.Text = "none"
		Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine3, "Choose the Microsoft Project field " & vbCrLf & "to be shown as symbol text for the" & vbCrLf & "finish symbol.")
		'
		'CBFinishSymbolTextLine2
		'
		Me.CBFinishSymbolTextLine2.BackColor = System.Drawing.SystemColors.Window
		Me.CBFinishSymbolTextLine2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBFinishSymbolTextLine2.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.CBFinishSymbolTextLine2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBFinishSymbolTextLine2.Location = New System.Drawing.Point(387, 416)
		Me.CBFinishSymbolTextLine2.Name = "CBFinishSymbolTextLine2"
		Me.CBFinishSymbolTextLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBFinishSymbolTextLine2.Size = New System.Drawing.Size(219, 25)
		Me.CBFinishSymbolTextLine2.TabIndex = 3
		Me.CBFinishSymbolTextLine2.Tag = ""
		Me.CBFinishSymbolTextLine2.Text = "none"
		Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine2, "Choose the Microsoft Project field " & vbCrLf & "to be shown as symbol text for the" & vbCrLf & "finish symbol.")
		'
		'CBFinishSymbolTextLine1
		'
		Me.CBFinishSymbolTextLine1.BackColor = System.Drawing.SystemColors.Window
		Me.CBFinishSymbolTextLine1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBFinishSymbolTextLine1.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.CBFinishSymbolTextLine1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBFinishSymbolTextLine1.Location = New System.Drawing.Point(387, 393)
		Me.CBFinishSymbolTextLine1.Name = "CBFinishSymbolTextLine1"
		Me.CBFinishSymbolTextLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBFinishSymbolTextLine1.Size = New System.Drawing.Size(219, 25)
		Me.CBFinishSymbolTextLine1.TabIndex = 1
		Me.CBFinishSymbolTextLine1.Tag = ""
		Me.CBFinishSymbolTextLine1.Text = "none"
		Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine1, "Choose the Microsoft Project field " & vbCrLf & "to be shown as symbol text for the" & vbCrLf & "finish symbol.")
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		'
		'CBNoteConnector
		'
		Me.CBNoteConnector.BackColor = System.Drawing.SystemColors.Window
		Me.CBNoteConnector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBNoteConnector.FormattingEnabled = True
		Me.CBNoteConnector.Location = New System.Drawing.Point(231, 537)
		Me.CBNoteConnector.Name = "CBNoteConnector"
		Me.CBNoteConnector.Size = New System.Drawing.Size(104, 21)
		Me.CBNoteConnector.TabIndex = 11
		Me.ToolTip1.SetToolTip(Me.CBNoteConnector, "The line drawn from a note to its symbol.")
		'
		'CHKNoteFrame
		'
		Me.CHKNoteFrame.AutoSize = True
		Me.CHKNoteFrame.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.CHKNoteFrame.Location = New System.Drawing.Point(386, 537)
		Me.CHKNoteFrame.Name = "CHKNoteFrame"
		Me.CHKNoteFrame.Size = New System.Drawing.Size(63, 21)
		Me.CHKNoteFrame.TabIndex = 12
		Me.CHKNoteFrame.Text = "Frame"
		Me.ToolTip1.SetToolTip(Me.CHKNoteFrame, "Draw each note with a frame.")
		Me.CHKNoteFrame.UseVisualStyleBackColor = True
		'
		'CBSymbolNoteFinish
		'
		Me.CBSymbolNoteFinish.BackColor = System.Drawing.SystemColors.Window
		Me.CBSymbolNoteFinish.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBSymbolNoteFinish.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.CBSymbolNoteFinish.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBSymbolNoteFinish.Location = New System.Drawing.Point(387, 462)
		Me.CBSymbolNoteFinish.Name = "CBSymbolNoteFinish"
		Me.CBSymbolNoteFinish.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBSymbolNoteFinish.Size = New System.Drawing.Size(219, 25)
		Me.CBSymbolNoteFinish.TabIndex = 7
		Me.CBSymbolNoteFinish.Tag = "cbSymbolText2"
		Me.CBSymbolNoteFinish.Text = "none"
		Me.ToolTip1.SetToolTip(Me.CBSymbolNoteFinish, "Choose the Microsoft Project field " & vbCrLf & "to be shown as a symbol note for the" & vbCrLf & "finish symbol.")
		'
		'WIZFINISHBUTTON
		'
		Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
		Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(356, 5)
		Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
		Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
		Me.WIZFINISHBUTTON.TabIndex = 2
		Me.WIZFINISHBUTTON.Text = "make chart"
		Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Build the chart now, using the settings on this page.")
		Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
		'
		'NEXTBUTTON
		'
		Me.NEXTBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.NEXTBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.NEXTBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.NEXTBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.NEXTBUTTON.ForeColor = System.Drawing.Color.Black
		Me.NEXTBUTTON.Location = New System.Drawing.Point(530, 5)
		Me.NEXTBUTTON.Name = "NEXTBUTTON"
		Me.NEXTBUTTON.Size = New System.Drawing.Size(88, 29)
		Me.NEXTBUTTON.TabIndex = 3
		Me.NEXTBUTTON.Text = "next"
		Me.ToolTip1.SetToolTip(Me.NEXTBUTTON, "Go on to the next page.")
		Me.NEXTBUTTON.UseVisualStyleBackColor = False
		'
		'BACKBUTTON
		'
		Me.BACKBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.BACKBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.BACKBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.BACKBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BACKBUTTON.ForeColor = System.Drawing.Color.Black
		Me.BACKBUTTON.Location = New System.Drawing.Point(8, 5)
		Me.BACKBUTTON.Name = "BACKBUTTON"
		Me.BACKBUTTON.Size = New System.Drawing.Size(88, 29)
		Me.BACKBUTTON.TabIndex = 0
		Me.BACKBUTTON.Text = "back"
		Me.ToolTip1.SetToolTip(Me.BACKBUTTON, "Go back to the previous page.")
		Me.BACKBUTTON.UseVisualStyleBackColor = False
		'
		'WIZCANCELBUTTON
		'
		Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
		Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
		Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(182, 5)
		Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
		Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
		Me.WIZCANCELBUTTON.TabIndex = 1
		Me.WIZCANCELBUTTON.Text = "cancel"
		Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close the wizard without building a chart.")
		Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
		'
		'CHKStaggerNotes
		'
		Me.CHKStaggerNotes.AutoSize = True
		Me.CHKStaggerNotes.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.CHKStaggerNotes.Location = New System.Drawing.Point(530, 537)
		Me.CHKStaggerNotes.Name = "CHKStaggerNotes"
		Me.CHKStaggerNotes.Size = New System.Drawing.Size(77, 21)
		Me.CHKStaggerNotes.TabIndex = 19
		Me.CHKStaggerNotes.Text = "Stagger "
		Me.ToolTip1.SetToolTip(Me.CHKStaggerNotes, "Place the notes alternately above and below their symbols, near and then farther away, so notes on neighboring rows do not crowd each other.")
		Me.CHKStaggerNotes.UseVisualStyleBackColor = True
		'
		'CBStartSymbolNote
		'
		Me.CBStartSymbolNote.BackColor = System.Drawing.SystemColors.Window
		Me.CBStartSymbolNote.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBStartSymbolNote.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.CBStartSymbolNote.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBStartSymbolNote.Location = New System.Drawing.Point(83, 455)
		Me.CBStartSymbolNote.Name = "CBStartSymbolNote"
		Me.CBStartSymbolNote.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBStartSymbolNote.Size = New System.Drawing.Size(219, 25)
		Me.CBStartSymbolNote.TabIndex = 17
		Me.CBStartSymbolNote.Tag = "cbSymbolText1"
		Me.CBStartSymbolNote.Text = "none"
		Me.ToolTip1.SetToolTip(Me.CBStartSymbolNote, "Choose the Microsoft Project field " & vbCrLf & "to be shown as a symbol note for the " & vbCrLf & "start symbol.")
		'
		'CHKShowNotesOnSchedule
		'
		Me.CHKShowNotesOnSchedule.AutoSize = True
		Me.CHKShowNotesOnSchedule.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.CHKShowNotesOnSchedule.Location = New System.Drawing.Point(23, 537)
		Me.CHKShowNotesOnSchedule.Name = "CHKShowNotesOnSchedule"
		Me.CHKShowNotesOnSchedule.Size = New System.Drawing.Size(94, 21)
		Me.CHKShowNotesOnSchedule.TabIndex = 18
		Me.CHKShowNotesOnSchedule.Text = "Show notes"
		Me.ToolTip1.SetToolTip(Me.CHKShowNotesOnSchedule, "Choose to display notes on the schedule.  If un-checked, notes will still be added but not shown.")
		Me.CHKShowNotesOnSchedule.UseVisualStyleBackColor = True
		'
		'CBStartSymbolTextLine3
		'
		Me.CBStartSymbolTextLine3.BackColor = System.Drawing.SystemColors.Window
		Me.CBStartSymbolTextLine3.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBStartSymbolTextLine3.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.CBStartSymbolTextLine3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBStartSymbolTextLine3.Location = New System.Drawing.Point(83, 432)
		Me.CBStartSymbolTextLine3.Name = "CBStartSymbolTextLine3"
		Me.CBStartSymbolTextLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBStartSymbolTextLine3.Size = New System.Drawing.Size(219, 25)
		Me.CBStartSymbolTextLine3.TabIndex = 15
		Me.CBStartSymbolTextLine3.Tag = ""
		Me.CBStartSymbolTextLine3.Text = "none"
		Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine3, "Choose the Microsoft Project field " & vbCrLf & "to be shown as symbol text for the " & vbCrLf & "start symbol.")
		'
		'CBStartSymbolTextLine2
		'
		Me.CBStartSymbolTextLine2.BackColor = System.Drawing.SystemColors.Window
		Me.CBStartSymbolTextLine2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBStartSymbolTextLine2.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.CBStartSymbolTextLine2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBStartSymbolTextLine2.Location = New System.Drawing.Point(83, 409)
		Me.CBStartSymbolTextLine2.Name = "CBStartSymbolTextLine2"
		Me.CBStartSymbolTextLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBStartSymbolTextLine2.Size = New System.Drawing.Size(219, 25)
		Me.CBStartSymbolTextLine2.TabIndex = 13
		Me.CBStartSymbolTextLine2.Tag = ""
		Me.CBStartSymbolTextLine2.Text = "none"
		Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine2, "Choose the Microsoft Project field " & vbCrLf & "to be shown as symbol text for the " & vbCrLf & "start symbol.")
		'
		'CBStartSymbolTextLine1
		'
		Me.CBStartSymbolTextLine1.BackColor = System.Drawing.SystemColors.Window
		Me.CBStartSymbolTextLine1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBStartSymbolTextLine1.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.CBStartSymbolTextLine1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBStartSymbolTextLine1.Location = New System.Drawing.Point(83, 386)
		Me.CBStartSymbolTextLine1.Name = "CBStartSymbolTextLine1"
		Me.CBStartSymbolTextLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBStartSymbolTextLine1.Size = New System.Drawing.Size(219, 25)
		Me.CBStartSymbolTextLine1.TabIndex = 11
		Me.CBStartSymbolTextLine1.Tag = ""
		Me.CBStartSymbolTextLine1.Text = "none"
		Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine1, "Choose the Microsoft Project field " & vbCrLf & "to be shown as symbol text for the" & vbCrLf & " start symbol.")
		'
		'LBL_NoteConnector
		'
		Me.LBL_NoteConnector.BackColor = System.Drawing.Color.Transparent
		Me.LBL_NoteConnector.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.LBL_NoteConnector.Location = New System.Drawing.Point(155, 537)
		Me.LBL_NoteConnector.Name = "LBL_NoteConnector"
		Me.LBL_NoteConnector.Size = New System.Drawing.Size(70, 18)
		Me.LBL_NoteConnector.TabIndex = 10
		Me.LBL_NoteConnector.Text = "Connector:"
		Me.LBL_NoteConnector.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("Calibri", 14.25!)
		Me.Label11.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label11.Location = New System.Drawing.Point(257, 11)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(0, 23)
		Me.Label11.TabIndex = 1
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(330, 463)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(53, 18)
		Me.Label5.TabIndex = 6
		Me.Label5.Text = "Note:"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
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
		Me.PictureBox5.Size = New System.Drawing.Size(280, 205)
		Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.PictureBox5.TabIndex = 3
		Me.PictureBox5.TabStop = False
		'
		'PictureBox1
		'
		Me.PictureBox1.Location = New System.Drawing.Point(90, 52)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(435, 280)
		Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.PictureBox1.TabIndex = 2
		Me.PictureBox1.TabStop = False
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
		Me.Panel2.Controls.Add(Me.BACKBUTTON)
		Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
		Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
		Me.Panel2.Controls.Add(Me.NEXTBUTTON)
		Me.Panel2.Location = New System.Drawing.Point(0, 574)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(627, 37)
		Me.Panel2.TabIndex = 6
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(30, 433)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(53, 18)
		Me.Label9.TabIndex = 14
		Me.Label9.Text = "Line 3:"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(30, 456)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(53, 18)
		Me.Label4.TabIndex = 16
		Me.Label4.Text = "Note:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(30, 410)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(53, 18)
		Me.Label6.TabIndex = 12
		Me.Label6.Text = "Line 2:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!)
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(30, 387)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(53, 18)
		Me.Label2.TabIndex = 10
		Me.Label2.Text = "Line 1:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'GroupBox3
		'
		Me.GroupBox3.BackColor = System.Drawing.Color.Silver
		Me.GroupBox3.Location = New System.Drawing.Point(13, 340)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(604, 1)
		Me.GroupBox3.TabIndex = 992
		Me.GroupBox3.TabStop = False
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label12.Location = New System.Drawing.Point(19, 359)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(129, 18)
		Me.Label12.TabIndex = 995
		Me.Label12.Text = "Start text and notes"
		'
		'Label13
		'
		Me.Label13.AutoSize = True
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label13.Location = New System.Drawing.Point(317, 359)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(137, 18)
		Me.Label13.TabIndex = 996
		Me.Label13.Text = "Finish text and notes"
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
		Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
		Me.Label10.Location = New System.Drawing.Point(20, 514)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(86, 18)
		Me.Label10.TabIndex = 991
		Me.Label10.Text = "Note display"
		'
		'FormWizardAddText
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(627, 611)
		Me.Controls.Add(Me.Label13)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.CHKNoteFrame)
		Me.Controls.Add(Me.LBL_NoteConnector)
		Me.Controls.Add(Me.CHKStaggerNotes)
		Me.Controls.Add(Me.CBNoteConnector)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.CBStartSymbolNote)
		Me.Controls.Add(Me.CBSymbolNoteFinish)
		Me.Controls.Add(Me.CHKShowNotesOnSchedule)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.CBFinishSymbolTextLine1)
		Me.Controls.Add(Me.CBStartSymbolTextLine3)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.CBStartSymbolTextLine2)
		Me.Controls.Add(Me.CBFinishSymbolTextLine2)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.CBFinishSymbolTextLine3)
		Me.Controls.Add(Me.CBStartSymbolTextLine1)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.PictureBox5)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.PictureBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormWizardAddText"
		Me.TopMost = True
		CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
