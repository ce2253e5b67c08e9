<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardCustomTemplate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardCustomTemplate))
        Me.FinishSymbolNoteLabel = New System.Windows.Forms.Label()
        Me.FinishSymbolTextLine3Label = New System.Windows.Forms.Label()
        Me.FinishSymbolTextLine2Label = New System.Windows.Forms.Label()
        Me.FinishSymbolTextLine1Label = New System.Windows.Forms.Label()
        Me.StartSymbolNoteLabel = New System.Windows.Forms.Label()
        Me.StartSymbolTextLine3Label = New System.Windows.Forms.Label()
        Me.StartSymbolTextLine2Label = New System.Windows.Forms.Label()
        Me.StartSymbolTextLine1Label = New System.Windows.Forms.Label()
        Me.CHKResetDateRange = New System.Windows.Forms.CheckBox()
        Me.CBFinishSymbolTextLine3 = New System.Windows.Forms.ComboBox()
        Me.CBFinishSymbolTextLine2 = New System.Windows.Forms.ComboBox()
        Me.CBStartSymbolTextLine3 = New System.Windows.Forms.ComboBox()
        Me.CBStartSymbolTextLine2 = New System.Windows.Forms.ComboBox()
        Me.CBStartSymbolTextLine1 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CBFinishSymbolTextLine1 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.RBMilestonesSummaryBars = New System.Windows.Forms.RadioButton()
        Me.RBProjectSummaryBars = New System.Windows.Forms.RadioButton()
        Me.CBfinishsymbolnote = New System.Windows.Forms.ComboBox()
        Me.CBStartSymbolNote = New System.Windows.Forms.ComboBox()
        Me.CBcustomtemplate = New System.Windows.Forms.ComboBox()
        Me.CHKColorCriticalTasksRed = New System.Windows.Forms.CheckBox()
        Me.Picture2 = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.WIZBACKBUTTON = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.GroupBox1_Heading = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LBLTemplateEcho = New System.Windows.Forms.Label()
        Me.LBLCodeFieldEcho = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RTBAboutTheTemplate = New System.Windows.Forms.RichTextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FinishSymbolNoteLabel
        '
        Me.FinishSymbolNoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.FinishSymbolNoteLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FinishSymbolNoteLabel.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.FinishSymbolNoteLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FinishSymbolNoteLabel.Location = New System.Drawing.Point(208, 113)
        Me.FinishSymbolNoteLabel.Name = "FinishSymbolNoteLabel"
        Me.FinishSymbolNoteLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FinishSymbolNoteLabel.Size = New System.Drawing.Size(43, 18)
        Me.FinishSymbolNoteLabel.TabIndex = 16
        Me.FinishSymbolNoteLabel.Text = "Note:"
        Me.FinishSymbolNoteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FinishSymbolTextLine3Label
        '
        Me.FinishSymbolTextLine3Label.BackColor = System.Drawing.Color.Transparent
        Me.FinishSymbolTextLine3Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.FinishSymbolTextLine3Label.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.FinishSymbolTextLine3Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FinishSymbolTextLine3Label.Location = New System.Drawing.Point(217, 92)
        Me.FinishSymbolTextLine3Label.Name = "FinishSymbolTextLine3Label"
        Me.FinishSymbolTextLine3Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FinishSymbolTextLine3Label.Size = New System.Drawing.Size(34, 18)
        Me.FinishSymbolTextLine3Label.TabIndex = 12
        Me.FinishSymbolTextLine3Label.Text = "3:"
        Me.FinishSymbolTextLine3Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FinishSymbolTextLine2Label
        '
        Me.FinishSymbolTextLine2Label.BackColor = System.Drawing.Color.Transparent
        Me.FinishSymbolTextLine2Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.FinishSymbolTextLine2Label.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.FinishSymbolTextLine2Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FinishSymbolTextLine2Label.Location = New System.Drawing.Point(217, 66)
        Me.FinishSymbolTextLine2Label.Name = "FinishSymbolTextLine2Label"
        Me.FinishSymbolTextLine2Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FinishSymbolTextLine2Label.Size = New System.Drawing.Size(34, 18)
        Me.FinishSymbolTextLine2Label.TabIndex = 8
        Me.FinishSymbolTextLine2Label.Text = "2:"
        Me.FinishSymbolTextLine2Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FinishSymbolTextLine1Label
        '
        Me.FinishSymbolTextLine1Label.BackColor = System.Drawing.Color.Transparent
        Me.FinishSymbolTextLine1Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.FinishSymbolTextLine1Label.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.FinishSymbolTextLine1Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FinishSymbolTextLine1Label.Location = New System.Drawing.Point(208, 44)
        Me.FinishSymbolTextLine1Label.Name = "FinishSymbolTextLine1Label"
        Me.FinishSymbolTextLine1Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FinishSymbolTextLine1Label.Size = New System.Drawing.Size(43, 18)
        Me.FinishSymbolTextLine1Label.TabIndex = 4
        Me.FinishSymbolTextLine1Label.Text = "1:"
        Me.FinishSymbolTextLine1Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StartSymbolNoteLabel
        '
        Me.StartSymbolNoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.StartSymbolNoteLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartSymbolNoteLabel.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.StartSymbolNoteLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartSymbolNoteLabel.Location = New System.Drawing.Point(8, 113)
        Me.StartSymbolNoteLabel.Name = "StartSymbolNoteLabel"
        Me.StartSymbolNoteLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartSymbolNoteLabel.Size = New System.Drawing.Size(47, 18)
        Me.StartSymbolNoteLabel.TabIndex = 14
        Me.StartSymbolNoteLabel.Text = "Note:"
        Me.StartSymbolNoteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StartSymbolTextLine3Label
        '
        Me.StartSymbolTextLine3Label.BackColor = System.Drawing.Color.Transparent
        Me.StartSymbolTextLine3Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartSymbolTextLine3Label.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.StartSymbolTextLine3Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartSymbolTextLine3Label.Location = New System.Drawing.Point(11, 89)
        Me.StartSymbolTextLine3Label.Name = "StartSymbolTextLine3Label"
        Me.StartSymbolTextLine3Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartSymbolTextLine3Label.Size = New System.Drawing.Size(39, 18)
        Me.StartSymbolTextLine3Label.TabIndex = 10
        Me.StartSymbolTextLine3Label.Text = "3:"
        Me.StartSymbolTextLine3Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StartSymbolTextLine2Label
        '
        Me.StartSymbolTextLine2Label.BackColor = System.Drawing.Color.Transparent
        Me.StartSymbolTextLine2Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartSymbolTextLine2Label.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.StartSymbolTextLine2Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartSymbolTextLine2Label.Location = New System.Drawing.Point(8, 66)
        Me.StartSymbolTextLine2Label.Name = "StartSymbolTextLine2Label"
        Me.StartSymbolTextLine2Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartSymbolTextLine2Label.Size = New System.Drawing.Size(42, 18)
        Me.StartSymbolTextLine2Label.TabIndex = 6
        Me.StartSymbolTextLine2Label.Text = "2:"
        Me.StartSymbolTextLine2Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StartSymbolTextLine1Label
        '
        Me.StartSymbolTextLine1Label.BackColor = System.Drawing.Color.Transparent
        Me.StartSymbolTextLine1Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartSymbolTextLine1Label.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.StartSymbolTextLine1Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartSymbolTextLine1Label.Location = New System.Drawing.Point(14, 41)
        Me.StartSymbolTextLine1Label.Name = "StartSymbolTextLine1Label"
        Me.StartSymbolTextLine1Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartSymbolTextLine1Label.Size = New System.Drawing.Size(36, 18)
        Me.StartSymbolTextLine1Label.TabIndex = 2
        Me.StartSymbolTextLine1Label.Text = "1:"
        Me.StartSymbolTextLine1Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CHKResetDateRange
        '
        Me.CHKResetDateRange.AutoSize = True
        Me.CHKResetDateRange.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKResetDateRange.Location = New System.Drawing.Point(16, 71)
        Me.CHKResetDateRange.Name = "CHKResetDateRange"
        Me.CHKResetDateRange.Size = New System.Drawing.Size(134, 22)
        Me.CHKResetDateRange.TabIndex = 2
        Me.CHKResetDateRange.Text = "Reset date range "
        Me.ToolTip1.SetToolTip(Me.CHKResetDateRange, "Set the date range based on dates in the Microsoft Project schedule.")
        Me.CHKResetDateRange.UseVisualStyleBackColor = True
        '
        'CBFinishSymbolTextLine3
        '
        Me.CBFinishSymbolTextLine3.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBFinishSymbolTextLine3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBFinishSymbolTextLine3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine3.Location = New System.Drawing.Point(257, 84)
        Me.CBFinishSymbolTextLine3.Name = "CBFinishSymbolTextLine3"
        Me.CBFinishSymbolTextLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBFinishSymbolTextLine3.Size = New System.Drawing.Size(144, 23)
        Me.CBFinishSymbolTextLine3.TabIndex = 13
        Me.CBFinishSymbolTextLine3.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine3, "The Microsoft Project field to print as the third line of text beside each finish" &
        " symbol.")
        '
        'CBFinishSymbolTextLine2
        '
        Me.CBFinishSymbolTextLine2.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBFinishSymbolTextLine2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBFinishSymbolTextLine2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine2.Location = New System.Drawing.Point(257, 61)
        Me.CBFinishSymbolTextLine2.Name = "CBFinishSymbolTextLine2"
        Me.CBFinishSymbolTextLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBFinishSymbolTextLine2.Size = New System.Drawing.Size(144, 23)
        Me.CBFinishSymbolTextLine2.TabIndex = 9
        Me.CBFinishSymbolTextLine2.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine2, "The Microsoft Project field to print as the second line of text beside each finis" &
        "h symbol.")
        '
        'CBStartSymbolTextLine3
        '
        Me.CBStartSymbolTextLine3.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolTextLine3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBStartSymbolTextLine3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine3.Location = New System.Drawing.Point(56, 84)
        Me.CBStartSymbolTextLine3.Name = "CBStartSymbolTextLine3"
        Me.CBStartSymbolTextLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolTextLine3.Size = New System.Drawing.Size(140, 23)
        Me.CBStartSymbolTextLine3.TabIndex = 11
        Me.CBStartSymbolTextLine3.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine3, "The Microsoft Project field to print as the third line of text beside each start " &
        "symbol.")
        '
        'CBStartSymbolTextLine2
        '
        Me.CBStartSymbolTextLine2.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolTextLine2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBStartSymbolTextLine2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine2.Location = New System.Drawing.Point(56, 61)
        Me.CBStartSymbolTextLine2.Name = "CBStartSymbolTextLine2"
        Me.CBStartSymbolTextLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolTextLine2.Size = New System.Drawing.Size(140, 23)
        Me.CBStartSymbolTextLine2.TabIndex = 7
        Me.CBStartSymbolTextLine2.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine2, "The Microsoft Project field to print as the second line of text beside each start" &
        " symbol.")
        '
        'CBStartSymbolTextLine1
        '
        Me.CBStartSymbolTextLine1.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolTextLine1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBStartSymbolTextLine1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine1.Location = New System.Drawing.Point(56, 38)
        Me.CBStartSymbolTextLine1.Name = "CBStartSymbolTextLine1"
        Me.CBStartSymbolTextLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolTextLine1.Size = New System.Drawing.Size(140, 23)
        Me.CBStartSymbolTextLine1.TabIndex = 3
        Me.CBStartSymbolTextLine1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine1, "The Microsoft Project field to print as the first line of text beside each start " &
        "symbol.")
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(241, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(168, 18)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Finish "
        '
        'CBFinishSymbolTextLine1
        '
        Me.CBFinishSymbolTextLine1.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBFinishSymbolTextLine1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBFinishSymbolTextLine1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine1.Location = New System.Drawing.Point(257, 38)
        Me.CBFinishSymbolTextLine1.Name = "CBFinishSymbolTextLine1"
        Me.CBFinishSymbolTextLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBFinishSymbolTextLine1.Size = New System.Drawing.Size(144, 23)
        Me.CBFinishSymbolTextLine1.TabIndex = 5
        Me.CBFinishSymbolTextLine1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine1, "The Microsoft Project field to print as the first line of text beside each finish" &
        " symbol.")
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(31, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(189, 18)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Start"
        '
        'RBMilestonesSummaryBars
        '
        Me.RBMilestonesSummaryBars.AutoSize = True
        Me.RBMilestonesSummaryBars.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.RBMilestonesSummaryBars.Location = New System.Drawing.Point(16, 18)
        Me.RBMilestonesSummaryBars.Name = "RBMilestonesSummaryBars"
        Me.RBMilestonesSummaryBars.Size = New System.Drawing.Size(184, 22)
        Me.RBMilestonesSummaryBars.TabIndex = 0
        Me.RBMilestonesSummaryBars.TabStop = True
        Me.RBMilestonesSummaryBars.Text = "Milestones summary bars"
        Me.ToolTip1.SetToolTip(Me.RBMilestonesSummaryBars, "Milestones will produce an outlined " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "schedule.  Summary bar symbol" &
        "s " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "will be determined by Milestones.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Summary symbols will no" &
        "t be tagged.")
        Me.RBMilestonesSummaryBars.UseVisualStyleBackColor = True
        '
        'RBProjectSummaryBars
        '
        Me.RBProjectSummaryBars.AutoSize = True
        Me.RBProjectSummaryBars.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.RBProjectSummaryBars.Location = New System.Drawing.Point(16, 43)
        Me.RBProjectSummaryBars.Name = "RBProjectSummaryBars"
        Me.RBProjectSummaryBars.Size = New System.Drawing.Size(159, 22)
        Me.RBProjectSummaryBars.TabIndex = 1
        Me.RBProjectSummaryBars.TabStop = True
        Me.RBProjectSummaryBars.Text = "Project summary bars"
        Me.ToolTip1.SetToolTip(Me.RBProjectSummaryBars, resources.GetString("RBProjectSummaryBars.ToolTip"))
        Me.RBProjectSummaryBars.UseVisualStyleBackColor = True
        '
        'CBfinishsymbolnote
        '
        Me.CBfinishsymbolnote.BackColor = System.Drawing.SystemColors.Window
        Me.CBfinishsymbolnote.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBfinishsymbolnote.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBfinishsymbolnote.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBfinishsymbolnote.Location = New System.Drawing.Point(257, 110)
        Me.CBfinishsymbolnote.Name = "CBfinishsymbolnote"
        Me.CBfinishsymbolnote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBfinishsymbolnote.Size = New System.Drawing.Size(144, 23)
        Me.CBfinishsymbolnote.TabIndex = 17
        Me.CBfinishsymbolnote.Tag = "SymbolText2"
        Me.CBfinishsymbolnote.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBfinishsymbolnote, "Choose the Microsoft Project field " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to be shown as a symbol note for the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "finish symbol.")
        '
        'CBStartSymbolNote
        '
        Me.CBStartSymbolNote.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolNote.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBStartSymbolNote.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolNote.Location = New System.Drawing.Point(56, 107)
        Me.CBStartSymbolNote.Name = "CBStartSymbolNote"
        Me.CBStartSymbolNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolNote.Size = New System.Drawing.Size(140, 23)
        Me.CBStartSymbolNote.TabIndex = 15
        Me.CBStartSymbolNote.Tag = "SymbolText1"
        Me.CBStartSymbolNote.Text = "none"
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolNote, "Choose the Microsoft Project field " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to be shown as a symbol note for the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "start symbol.")
        '
        'CBcustomtemplate
        '
        Me.CBcustomtemplate.BackColor = System.Drawing.SystemColors.Window
        Me.CBcustomtemplate.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBcustomtemplate.FormattingEnabled = True
        Me.CBcustomtemplate.Location = New System.Drawing.Point(17, 359)
        Me.CBcustomtemplate.Name = "CBcustomtemplate"
        Me.CBcustomtemplate.Size = New System.Drawing.Size(279, 23)
        Me.CBcustomtemplate.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.CBcustomtemplate, "One of your own Milestones templates to build the chart on.")
        '
        'CHKColorCriticalTasksRed
        '
        Me.CHKColorCriticalTasksRed.AutoSize = True
        Me.CHKColorCriticalTasksRed.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKColorCriticalTasksRed.Location = New System.Drawing.Point(16, 97)
        Me.CHKColorCriticalTasksRed.Name = "CHKColorCriticalTasksRed"
        Me.CHKColorCriticalTasksRed.Size = New System.Drawing.Size(127, 22)
        Me.CHKColorCriticalTasksRed.TabIndex = 3
        Me.CHKColorCriticalTasksRed.Text = "Critical red"
        Me.ToolTip1.SetToolTip(Me.CHKColorCriticalTasksRed, "Draw the tasks on the critical path, and the links between them, in red.")
        Me.CHKColorCriticalTasksRed.UseVisualStyleBackColor = True
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.Color.White
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ErrorImage = Nothing
        Me.Picture2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture2.InitialImage = Nothing
        Me.Picture2.Location = New System.Drawing.Point(90, 52)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(435, 280)
        Me.Picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture2.TabIndex = 1
        Me.Picture2.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(516, 5)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 3
        Me.WIZFINISHBUTTON.Text = "make chart"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Build the chart now, using the settings on this page.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'HelpButton
        '
        Me.HelpButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.HelpButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HelpButton.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.HelpButton.ForeColor = System.Drawing.Color.Black
        Me.HelpButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.HelpButton.Location = New System.Drawing.Point(64, 136)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(61, 28)
        Me.HelpButton.TabIndex = 28
        Me.HelpButton.Text = "Help"
        Me.ToolTip1.SetToolTip(Me.HelpButton, "Get help for this screen.")
        Me.HelpButton.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(269, 5)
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
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Heading)
        Me.GroupBox1.Controls.Add(Me.HelpButton)
        Me.GroupBox1.Controls.Add(Me.CHKResetDateRange)
        Me.GroupBox1.Controls.Add(Me.CHKColorCriticalTasksRed)
        Me.GroupBox1.Controls.Add(Me.RBProjectSummaryBars)
        Me.GroupBox1.Controls.Add(Me.RBMilestonesSummaryBars)
        Me.GroupBox1.Location = New System.Drawing.Point(1, 388)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(206, 180)
        Me.GroupBox1.TabIndex = 3
        '
        'GroupBox1_Heading
        '
        Me.GroupBox1_Heading.AutoSize = True
        Me.GroupBox1_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox1_Heading.Location = New System.Drawing.Point(13, 0)
        Me.GroupBox1_Heading.Name = "GroupBox1_Heading"
        Me.GroupBox1_Heading.Size = New System.Drawing.Size(57, 18)
        Me.GroupBox1_Heading.TabIndex = 992
        Me.GroupBox1_Heading.Text = "Options"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.LBLTemplateEcho)
        Me.GroupBox2.Controls.Add(Me.LBLCodeFieldEcho)
        Me.GroupBox2.Controls.Add(Me.CBFinishSymbolTextLine3)
        Me.GroupBox2.Controls.Add(Me.CBFinishSymbolTextLine2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.FinishSymbolNoteLabel)
        Me.GroupBox2.Controls.Add(Me.CBFinishSymbolTextLine1)
        Me.GroupBox2.Controls.Add(Me.CBfinishsymbolnote)
        Me.GroupBox2.Controls.Add(Me.CBStartSymbolTextLine3)
        Me.GroupBox2.Controls.Add(Me.FinishSymbolTextLine3Label)
        Me.GroupBox2.Controls.Add(Me.CBStartSymbolTextLine1)
        Me.GroupBox2.Controls.Add(Me.StartSymbolNoteLabel)
        Me.GroupBox2.Controls.Add(Me.FinishSymbolTextLine2Label)
        Me.GroupBox2.Controls.Add(Me.StartSymbolTextLine2Label)
        Me.GroupBox2.Controls.Add(Me.CBStartSymbolTextLine2)
        Me.GroupBox2.Controls.Add(Me.FinishSymbolTextLine1Label)
        Me.GroupBox2.Controls.Add(Me.CBStartSymbolNote)
        Me.GroupBox2.Controls.Add(Me.StartSymbolTextLine3Label)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.StartSymbolTextLine1Label)
        Me.GroupBox2.Location = New System.Drawing.Point(213, 388)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(407, 180)
        Me.GroupBox2.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 18)
        Me.Label3.TabIndex = 992
        Me.Label3.Text = "Text and notes"
        '
        'LBLTemplateEcho
        '
        Me.LBLTemplateEcho.AutoEllipsis = True
        Me.LBLTemplateEcho.BackColor = System.Drawing.Color.Transparent
        Me.LBLTemplateEcho.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LBLTemplateEcho.ForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.LBLTemplateEcho.Location = New System.Drawing.Point(6, 138)
        Me.LBLTemplateEcho.Name = "LBLTemplateEcho"
        Me.LBLTemplateEcho.Size = New System.Drawing.Size(395, 18)
        Me.LBLTemplateEcho.TabIndex = 993
        Me.LBLTemplateEcho.Text = "Template:"
        '
        'LBLCodeFieldEcho
        '
        Me.LBLCodeFieldEcho.AutoEllipsis = True
        Me.LBLCodeFieldEcho.BackColor = System.Drawing.Color.Transparent
        Me.LBLCodeFieldEcho.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LBLCodeFieldEcho.ForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.LBLCodeFieldEcho.Location = New System.Drawing.Point(6, 156)
        Me.LBLCodeFieldEcho.Name = "LBLCodeFieldEcho"
        Me.LBLCodeFieldEcho.Size = New System.Drawing.Size(395, 18)
        Me.LBLCodeFieldEcho.TabIndex = 994
        Me.LBLCodeFieldEcho.Text = "Code field:"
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
        Me.Label1.Size = New System.Drawing.Size(276, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Custom template options"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Controls.Add(Me.WIZBACKBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 574)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(627, 37)
        Me.Panel2.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(9, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 21)
        Me.Label2.TabIndex = 1
        '
        'RTBAboutTheTemplate
        '
        Me.RTBAboutTheTemplate.Location = New System.Drawing.Point(324, 259)
        Me.RTBAboutTheTemplate.Name = "RTBAboutTheTemplate"
        Me.RTBAboutTheTemplate.Size = New System.Drawing.Size(234, 72)
        Me.RTBAboutTheTemplate.TabIndex = 6
        Me.RTBAboutTheTemplate.Text = ""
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
        'FormWizardCustomTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(621, 611)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.RTBAboutTheTemplate)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CBcustomtemplate)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Picture2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizardCustomTemplate"
        Me.TopMost = True
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents FinishSymbolNoteLabel As System.Windows.Forms.Label
    Public WithEvents FinishSymbolTextLine3Label As System.Windows.Forms.Label
    Public WithEvents FinishSymbolTextLine2Label As System.Windows.Forms.Label
    Public WithEvents FinishSymbolTextLine1Label As System.Windows.Forms.Label
    Public WithEvents StartSymbolNoteLabel As System.Windows.Forms.Label
    Public WithEvents StartSymbolTextLine3Label As System.Windows.Forms.Label
    Public WithEvents StartSymbolTextLine2Label As System.Windows.Forms.Label
    Public WithEvents StartSymbolTextLine1Label As System.Windows.Forms.Label
    Friend WithEvents CHKResetDateRange As System.Windows.Forms.CheckBox
    Public WithEvents CBFinishSymbolTextLine3 As System.Windows.Forms.ComboBox
    Public WithEvents CBFinishSymbolTextLine2 As System.Windows.Forms.ComboBox
    Public WithEvents CBStartSymbolTextLine3 As System.Windows.Forms.ComboBox
    Public WithEvents CBStartSymbolTextLine2 As System.Windows.Forms.ComboBox
    Public WithEvents CBStartSymbolTextLine1 As System.Windows.Forms.ComboBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents CBFinishSymbolTextLine1 As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RBMilestonesSummaryBars As System.Windows.Forms.RadioButton
    Friend WithEvents RBProjectSummaryBars As System.Windows.Forms.RadioButton
    Public WithEvents CBfinishsymbolnote As System.Windows.Forms.ComboBox
    Public WithEvents CBStartSymbolNote As System.Windows.Forms.ComboBox
    Friend WithEvents CBcustomtemplate As System.Windows.Forms.ComboBox
    Friend WithEvents CHKColorCriticalTasksRed As System.Windows.Forms.CheckBox
    Public WithEvents Picture2 As System.Windows.Forms.PictureBox
    Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZBACKBUTTON As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RTBAboutTheTemplate As System.Windows.Forms.RichTextBox
    Friend WithEvents HelpButton As Button
    Friend WithEvents GroupBox1_Heading As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents LBLTemplateEcho As Label
    Friend WithEvents LBLCodeFieldEcho As Label
    Friend WithEvents GroupBox3 As GroupBox
End Class
