<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRefreshscreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRefreshscreen))
        Me.BTNCustomize = New System.Windows.Forms.Button()
        Me.CHKHighlightObsoleteMilestones = New System.Windows.Forms.CheckBox()
        Me.CHKRefreshOnlyVisible = New System.Windows.Forms.CheckBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CBRefreshwith = New System.Windows.Forms.ComboBox()
        Me.Labelx = New System.Windows.Forms.Label()
        Me.CHKRefreshTextAndNotes = New System.Windows.Forms.CheckBox()
        Me.BTNTextCustomize = New System.Windows.Forms.Button()
        Me.BTNConstraints = New System.Windows.Forms.Button()
        Me.CHKReportMissingProjectTasks = New System.Windows.Forms.CheckBox()
        Me.CHKRefreshPC = New System.Windows.Forms.CheckBox()
        Me.CHKSetIndividualPercentComplete = New System.Windows.Forms.CheckBox()
        Me.CBPercentCompleteField = New System.Windows.Forms.ComboBox()
        Me.CHKReportTasksNotTagged = New System.Windows.Forms.CheckBox()
        Me.CHKRefreshAllColumns = New System.Windows.Forms.CheckBox()
        Me.CHKupdatedependentsymbols = New System.Windows.Forms.CheckBox()
        Me.CHKIgnoreTimes = New System.Windows.Forms.CheckBox()
        Me.BTNSlipMarking = New System.Windows.Forms.Button()
        Me.CHKReportExceptions = New System.Windows.Forms.CheckBox()
        Me.CHKResetDates = New System.Windows.Forms.CheckBox()
        Me.CHKAppendTasks = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LeavescheduleOpen = New System.Windows.Forms.CheckBox()
        Me.CHKHighlightInactive = New System.Windows.Forms.CheckBox()
        Me.CHKReportInactive = New System.Windows.Forms.CheckBox()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZHELPBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.CHKAddConstraints = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1_Heading = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CBNewSymbol = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CHKHandleSlips = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox4_Heading = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTNCustomize
        '
        Me.BTNCustomize.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNCustomize.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNCustomize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNCustomize.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNCustomize.ForeColor = System.Drawing.Color.Black
        Me.BTNCustomize.Location = New System.Drawing.Point(129, 19)
        Me.BTNCustomize.Name = "BTNCustomize"
        Me.BTNCustomize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTNCustomize.Size = New System.Drawing.Size(99, 24)
        Me.BTNCustomize.TabIndex = 11
        Me.BTNCustomize.Text = "Customize"
        Me.ToolTip1.SetToolTip(Me.BTNCustomize, "Customize the date fields and the corresponding symbols and bars to use in Milest" &
        "ones.")
        Me.BTNCustomize.UseVisualStyleBackColor = False
        '
        'CHKHighlightObsoleteMilestones
        '
        Me.CHKHighlightObsoleteMilestones.BackColor = System.Drawing.Color.Transparent
        Me.CHKHighlightObsoleteMilestones.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKHighlightObsoleteMilestones.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKHighlightObsoleteMilestones.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKHighlightObsoleteMilestones.Location = New System.Drawing.Point(91, 150)
        Me.CHKHighlightObsoleteMilestones.Name = "CHKHighlightObsoleteMilestones"
        Me.CHKHighlightObsoleteMilestones.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKHighlightObsoleteMilestones.Size = New System.Drawing.Size(114, 19)
        Me.CHKHighlightObsoleteMilestones.TabIndex = 13
        Me.CHKHighlightObsoleteMilestones.Text = "Change symbol"
        Me.ToolTip1.SetToolTip(Me.CHKHighlightObsoleteMilestones, resources.GetString("CHKHighlightObsoleteMilestones.ToolTip"))
        Me.CHKHighlightObsoleteMilestones.UseVisualStyleBackColor = False
        '
        'CHKRefreshOnlyVisible
        '
        Me.CHKRefreshOnlyVisible.BackColor = System.Drawing.Color.Transparent
        Me.CHKRefreshOnlyVisible.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKRefreshOnlyVisible.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKRefreshOnlyVisible.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKRefreshOnlyVisible.Location = New System.Drawing.Point(5, 23)
        Me.CHKRefreshOnlyVisible.Name = "CHKRefreshOnlyVisible"
        Me.CHKRefreshOnlyVisible.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKRefreshOnlyVisible.Size = New System.Drawing.Size(185, 19)
        Me.CHKRefreshOnlyVisible.TabIndex = 20
        Me.CHKRefreshOnlyVisible.Text = "Visible tasks only"
        Me.ToolTip1.SetToolTip(Me.CHKRefreshOnlyVisible, "Refreshes with tasks visible in Project only.")
        Me.CHKRefreshOnlyVisible.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.LightYellow
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Panel5.Location = New System.Drawing.Point(320, 18)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(236, 23)
        Me.Panel5.TabIndex = 2
        Me.Panel5.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label9.Location = New System.Drawing.Point(11, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(210, 15)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "NOTE: Using this schedule's refresh list"
        Me.Label9.Visible = False
        '
        'CBRefreshwith
        '
        Me.CBRefreshwith.BackColor = System.Drawing.SystemColors.Window
        Me.CBRefreshwith.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBRefreshwith.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBRefreshwith.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBRefreshwith.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "GUID", "WBS", "Number1", "Number2", "Number3", "Number4", "Number5", "Number6", "Number7", "Number8", "Number9", "Number10", "Number11", "Number12", "Number13", "Number14", "Number15", "Number16", "Number17", "Number18", "Number19", "Number20"})
        Me.CBRefreshwith.Location = New System.Drawing.Point(107, 19)
        Me.CBRefreshwith.Name = "CBRefreshwith"
        Me.CBRefreshwith.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBRefreshwith.Size = New System.Drawing.Size(203, 23)
        Me.CBRefreshwith.TabIndex = 1
        Me.CBRefreshwith.Text = "Unique ID"
        Me.ToolTip1.SetToolTip(Me.CBRefreshwith, "The identifier the schedule was built or tagged with. Usually Unique ID.")
        '
        'Labelx
        '
        Me.Labelx.BackColor = System.Drawing.Color.Transparent
        Me.Labelx.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labelx.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Labelx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Labelx.Location = New System.Drawing.Point(10, 20)
        Me.Labelx.Name = "Labelx"
        Me.Labelx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labelx.Size = New System.Drawing.Size(112, 21)
        Me.Labelx.TabIndex = 0
        Me.Labelx.Text = "Refresh using:"
        Me.ToolTip1.SetToolTip(Me.Labelx, "The identifier used when importing or tagging symbols.")
        '
        'CHKRefreshTextAndNotes
        '
        Me.CHKRefreshTextAndNotes.BackColor = System.Drawing.Color.Transparent
        Me.CHKRefreshTextAndNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKRefreshTextAndNotes.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKRefreshTextAndNotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKRefreshTextAndNotes.Location = New System.Drawing.Point(5, 56)
        Me.CHKRefreshTextAndNotes.Name = "CHKRefreshTextAndNotes"
        Me.CHKRefreshTextAndNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKRefreshTextAndNotes.Size = New System.Drawing.Size(147, 18)
        Me.CHKRefreshTextAndNotes.TabIndex = 0
        Me.CHKRefreshTextAndNotes.Text = "Symbol text and notes"
        Me.ToolTip1.SetToolTip(Me.CHKRefreshTextAndNotes, "Updates the text and the notes attached to symbols. Customize says which symbols " &
        "and which fields.")
        Me.CHKRefreshTextAndNotes.UseVisualStyleBackColor = False
        '
        'BTNTextCustomize
        '
        Me.BTNTextCustomize.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNTextCustomize.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNTextCustomize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNTextCustomize.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNTextCustomize.ForeColor = System.Drawing.Color.Black
        Me.BTNTextCustomize.Location = New System.Drawing.Point(158, 49)
        Me.BTNTextCustomize.Name = "BTNTextCustomize"
        Me.BTNTextCustomize.Size = New System.Drawing.Size(99, 24)
        Me.BTNTextCustomize.TabIndex = 2
        Me.BTNTextCustomize.Text = "Customize"
        Me.ToolTip1.SetToolTip(Me.BTNTextCustomize, "Which symbols get their text and notes refreshed -- tagged ones only, or all star" &
        "t and finish symbols -- and from which Project fields.")
        Me.BTNTextCustomize.UseVisualStyleBackColor = False
        '
        'BTNConstraints
        '
        Me.BTNConstraints.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNConstraints.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNConstraints.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNConstraints.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNConstraints.ForeColor = System.Drawing.Color.Black
        Me.BTNConstraints.Location = New System.Drawing.Point(137, 249)
        Me.BTNConstraints.Name = "BTNConstraints"
        Me.BTNConstraints.Size = New System.Drawing.Size(99, 24)
        Me.BTNConstraints.TabIndex = 3
        Me.BTNConstraints.Text = "Customize"
        Me.ToolTip1.SetToolTip(Me.BTNConstraints, "Put a constraint on the symbols the refresh moves, from a Project date field. Usu" &
        "ally none.")
        Me.BTNConstraints.UseVisualStyleBackColor = False
        '
        'CHKReportMissingProjectTasks
        '
        Me.CHKReportMissingProjectTasks.BackColor = System.Drawing.Color.Transparent
        Me.CHKReportMissingProjectTasks.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKReportMissingProjectTasks.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKReportMissingProjectTasks.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKReportMissingProjectTasks.Location = New System.Drawing.Point(140, 211)
        Me.CHKReportMissingProjectTasks.Name = "CHKReportMissingProjectTasks"
        Me.CHKReportMissingProjectTasks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKReportMissingProjectTasks.Size = New System.Drawing.Size(81, 19)
        Me.CHKReportMissingProjectTasks.TabIndex = 21
        Me.CHKReportMissingProjectTasks.Text = "Report "
        Me.ToolTip1.SetToolTip(Me.CHKReportMissingProjectTasks, "Tasks in the Microsoft Project file that are not on the Milestones schedule will " &
        "be reported.")
        Me.CHKReportMissingProjectTasks.UseVisualStyleBackColor = False
        '
        'CHKRefreshPC
        '
        Me.CHKRefreshPC.BackColor = System.Drawing.Color.Transparent
        Me.CHKRefreshPC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKRefreshPC.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKRefreshPC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKRefreshPC.Location = New System.Drawing.Point(5, 121)
        Me.CHKRefreshPC.Name = "CHKRefreshPC"
        Me.CHKRefreshPC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKRefreshPC.Size = New System.Drawing.Size(206, 18)
        Me.CHKRefreshPC.TabIndex = 0
        Me.CHKRefreshPC.Text = "Percent complete"
        Me.ToolTip1.SetToolTip(Me.CHKRefreshPC, "Updates each task according to the latest percent complete values.  ")
        Me.CHKRefreshPC.UseVisualStyleBackColor = False
        '
        'CHKSetIndividualPercentComplete
        '
        Me.CHKSetIndividualPercentComplete.BackColor = System.Drawing.Color.Transparent
        Me.CHKSetIndividualPercentComplete.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKSetIndividualPercentComplete.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKSetIndividualPercentComplete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKSetIndividualPercentComplete.Location = New System.Drawing.Point(5, 153)
        Me.CHKSetIndividualPercentComplete.Name = "CHKSetIndividualPercentComplete"
        Me.CHKSetIndividualPercentComplete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKSetIndividualPercentComplete.Size = New System.Drawing.Size(288, 20)
        Me.CHKSetIndividualPercentComplete.TabIndex = 1
        Me.CHKSetIndividualPercentComplete.Text = "Percent complete for individual bars and symbols"
        Me.ToolTip1.SetToolTip(Me.CHKSetIndividualPercentComplete, "Sets the percent complete for individual symbols.  Useful for when there are seve" &
        "ral symbols or bars on one Milestones task.")
        Me.CHKSetIndividualPercentComplete.UseVisualStyleBackColor = False
        '
        'CBPercentCompleteField
        '
        Me.CBPercentCompleteField.BackColor = System.Drawing.SystemColors.Window
        Me.CBPercentCompleteField.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBPercentCompleteField.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBPercentCompleteField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBPercentCompleteField.IntegralHeight = False
        Me.CBPercentCompleteField.Items.AddRange(New Object() {"% Complete", "% Work Complete", "Physical % Complete", "Number 1", "Number 2", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 20"})
        Me.CBPercentCompleteField.Location = New System.Drawing.Point(158, 119)
        Me.CBPercentCompleteField.Name = "CBPercentCompleteField"
        Me.CBPercentCompleteField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBPercentCompleteField.Size = New System.Drawing.Size(135, 23)
        Me.CBPercentCompleteField.TabIndex = 3
        Me.CBPercentCompleteField.Text = "% Complete"
        Me.ToolTip1.SetToolTip(Me.CBPercentCompleteField, "Numeric field to use when setting % complete.")
        '
        'CHKReportTasksNotTagged
        '
        Me.CHKReportTasksNotTagged.BackColor = System.Drawing.Color.Transparent
        Me.CHKReportTasksNotTagged.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKReportTasksNotTagged.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKReportTasksNotTagged.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKReportTasksNotTagged.Location = New System.Drawing.Point(140, 244)
        Me.CHKReportTasksNotTagged.Name = "CHKReportTasksNotTagged"
        Me.CHKReportTasksNotTagged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKReportTasksNotTagged.Size = New System.Drawing.Size(89, 19)
        Me.CHKReportTasksNotTagged.TabIndex = 19
        Me.CHKReportTasksNotTagged.Text = "Report"
        Me.ToolTip1.SetToolTip(Me.CHKReportTasksNotTagged, "Symbols in the Milestones schedule which do not have tags will be highlighted.")
        Me.CHKReportTasksNotTagged.UseVisualStyleBackColor = False
        '
        'CHKRefreshAllColumns
        '
        Me.CHKRefreshAllColumns.BackColor = System.Drawing.Color.Transparent
        Me.CHKRefreshAllColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKRefreshAllColumns.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKRefreshAllColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKRefreshAllColumns.Location = New System.Drawing.Point(5, 88)
        Me.CHKRefreshAllColumns.Name = "CHKRefreshAllColumns"
        Me.CHKRefreshAllColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKRefreshAllColumns.Size = New System.Drawing.Size(144, 19)
        Me.CHKRefreshAllColumns.TabIndex = 5
        Me.CHKRefreshAllColumns.Text = "Tagged columns"
        Me.ToolTip1.SetToolTip(Me.CHKRefreshAllColumns, "Update all columns tagged with Microsoft Project field names.  Note that rows mus" &
        "t be tagged with the Unique ID or field specified for Refresh Using.")
        Me.CHKRefreshAllColumns.UseVisualStyleBackColor = False
        '
        'CHKupdatedependentsymbols
        '
        Me.CHKupdatedependentsymbols.BackColor = System.Drawing.Color.Transparent
        Me.CHKupdatedependentsymbols.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKupdatedependentsymbols.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKupdatedependentsymbols.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKupdatedependentsymbols.Location = New System.Drawing.Point(5, 220)
        Me.CHKupdatedependentsymbols.Name = "CHKupdatedependentsymbols"
        Me.CHKupdatedependentsymbols.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKupdatedependentsymbols.Size = New System.Drawing.Size(226, 19)
        Me.CHKupdatedependentsymbols.TabIndex = 6
        Me.CHKupdatedependentsymbols.Text = "Update dependent symbols"
        Me.ToolTip1.SetToolTip(Me.CHKupdatedependentsymbols, "Move dependent symbols when a symbol date is changed by refresh.")
        Me.CHKupdatedependentsymbols.UseVisualStyleBackColor = False
        '
        'CHKIgnoreTimes
        '
        Me.CHKIgnoreTimes.BackColor = System.Drawing.Color.Transparent
        Me.CHKIgnoreTimes.Checked = True
        Me.CHKIgnoreTimes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKIgnoreTimes.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKIgnoreTimes.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKIgnoreTimes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKIgnoreTimes.Location = New System.Drawing.Point(5, 187)
        Me.CHKIgnoreTimes.Name = "CHKIgnoreTimes"
        Me.CHKIgnoreTimes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKIgnoreTimes.Size = New System.Drawing.Size(240, 19)
        Me.CHKIgnoreTimes.TabIndex = 7
        Me.CHKIgnoreTimes.Text = "Ignore times (compare date only)"
        Me.ToolTip1.SetToolTip(Me.CHKIgnoreTimes, "Changes the date but not the time (hour or minute) of a symbol. ")
        Me.CHKIgnoreTimes.UseVisualStyleBackColor = False
        '
        'BTNSlipMarking
        '
        Me.BTNSlipMarking.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNSlipMarking.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTNSlipMarking.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNSlipMarking.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNSlipMarking.ForeColor = System.Drawing.Color.Black
        Me.BTNSlipMarking.Location = New System.Drawing.Point(129, 93)
        Me.BTNSlipMarking.Name = "BTNSlipMarking"
        Me.BTNSlipMarking.Size = New System.Drawing.Size(99, 24)
        Me.BTNSlipMarking.TabIndex = 8
        Me.BTNSlipMarking.Text = "Customize"
        Me.ToolTip1.SetToolTip(Me.BTNSlipMarking, "What the chart shows for a symbol whose date the refresh moved: the highlight, a " &
        "restyle, a note, an anchor at the old date, a baseline symbol, or just the repor" &
        "t.")
        Me.BTNSlipMarking.UseVisualStyleBackColor = False
        '
        'CHKReportExceptions
        '
        Me.CHKReportExceptions.BackColor = System.Drawing.Color.Transparent
        Me.CHKReportExceptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKReportExceptions.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKReportExceptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKReportExceptions.Location = New System.Drawing.Point(14, 150)
        Me.CHKReportExceptions.Name = "CHKReportExceptions"
        Me.CHKReportExceptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKReportExceptions.Size = New System.Drawing.Size(65, 19)
        Me.CHKReportExceptions.TabIndex = 15
        Me.CHKReportExceptions.Text = "Report"
        Me.ToolTip1.SetToolTip(Me.CHKReportExceptions, "Symbols in the Milestones schedule which are no longer in the Microsoft Project f" &
        "ile will be reported.")
        Me.CHKReportExceptions.UseVisualStyleBackColor = False
        '
        'CHKResetDates
        '
        Me.CHKResetDates.BackColor = System.Drawing.Color.Transparent
        Me.CHKResetDates.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKResetDates.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKResetDates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKResetDates.Location = New System.Drawing.Point(111, 48)
        Me.CHKResetDates.Name = "CHKResetDates"
        Me.CHKResetDates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKResetDates.Size = New System.Drawing.Size(185, 19)
        Me.CHKResetDates.TabIndex = 9
        Me.CHKResetDates.Text = "Reset date range after refresh"
        Me.ToolTip1.SetToolTip(Me.CHKResetDates, "Reset the date range as needed to accommodate the changed dates.")
        Me.CHKResetDates.UseVisualStyleBackColor = False
        '
        'CHKAppendTasks
        '
        Me.CHKAppendTasks.BackColor = System.Drawing.Color.Transparent
        Me.CHKAppendTasks.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKAppendTasks.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKAppendTasks.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKAppendTasks.Location = New System.Drawing.Point(14, 23)
        Me.CHKAppendTasks.Name = "CHKAppendTasks"
        Me.CHKAppendTasks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKAppendTasks.Size = New System.Drawing.Size(109, 19)
        Me.CHKAppendTasks.TabIndex = 10
        Me.CHKAppendTasks.Text = "Append/merge"
        Me.ToolTip1.SetToolTip(Me.CHKAppendTasks, "Add the Project tasks that are not yet on this chart. Customize... says where the" &
        "y go: new rows at the bottom, or onto the rows a number field names, as on a swi" &
        "m lane chart (preset for you there).")
        Me.CHKAppendTasks.UseVisualStyleBackColor = False
        '
        'LeavescheduleOpen
        '
        Me.LeavescheduleOpen.BackColor = System.Drawing.Color.Transparent
        Me.LeavescheduleOpen.Cursor = System.Windows.Forms.Cursors.Default
        Me.LeavescheduleOpen.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LeavescheduleOpen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LeavescheduleOpen.Location = New System.Drawing.Point(320, 42)
        Me.LeavescheduleOpen.Name = "LeavescheduleOpen"
        Me.LeavescheduleOpen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LeavescheduleOpen.Size = New System.Drawing.Size(285, 30)
        Me.LeavescheduleOpen.TabIndex = 3
        Me.LeavescheduleOpen.Text = "Leave all Project online schedules open"
        Me.ToolTip1.SetToolTip(Me.LeavescheduleOpen, "Checking this will leave all Project Server schedules open.")
        Me.LeavescheduleOpen.UseVisualStyleBackColor = False
        '
        'CHKHighlightInactive
        '
        Me.CHKHighlightInactive.BackColor = System.Drawing.Color.Transparent
        Me.CHKHighlightInactive.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKHighlightInactive.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKHighlightInactive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKHighlightInactive.Location = New System.Drawing.Point(205, 182)
        Me.CHKHighlightInactive.Name = "CHKHighlightInactive"
        Me.CHKHighlightInactive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKHighlightInactive.Size = New System.Drawing.Size(80, 19)
        Me.CHKHighlightInactive.TabIndex = 18
        Me.CHKHighlightInactive.Text = "Highlight"
        Me.ToolTip1.SetToolTip(Me.CHKHighlightInactive, "Symbols which are linked to inactive Project tasks will be replaced with a questi" &
        "on mark.")
        Me.CHKHighlightInactive.UseVisualStyleBackColor = False
        '
        'CHKReportInactive
        '
        Me.CHKReportInactive.BackColor = System.Drawing.Color.Transparent
        Me.CHKReportInactive.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKReportInactive.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKReportInactive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKReportInactive.Location = New System.Drawing.Point(140, 182)
        Me.CHKReportInactive.Name = "CHKReportInactive"
        Me.CHKReportInactive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKReportInactive.Size = New System.Drawing.Size(65, 19)
        Me.CHKReportInactive.TabIndex = 17
        Me.CHKReportInactive.Text = "Report"
        Me.ToolTip1.SetToolTip(Me.CHKReportInactive, "Symbols which are linked to inactive Project tasks will be reported.")
        Me.CHKReportInactive.UseVisualStyleBackColor = False
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(539, 5)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 2
        Me.WIZFINISHBUTTON.Text = "refresh"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Refresh the chart now, using the options on this page.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'WIZHELPBUTTON
        '
        Me.WIZHELPBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZHELPBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZHELPBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZHELPBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZHELPBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZHELPBUTTON.Location = New System.Drawing.Point(21, 5)
        Me.WIZHELPBUTTON.Name = "WIZHELPBUTTON"
        Me.WIZHELPBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZHELPBUTTON.TabIndex = 0
        Me.WIZHELPBUTTON.Text = "help"
        Me.ToolTip1.SetToolTip(Me.WIZHELPBUTTON, "Get help for this screen.")
        Me.WIZHELPBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(280, 5)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 1
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close without refreshing the chart.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel6.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Panel6.Location = New System.Drawing.Point(21, 117)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(600, 1)
        Me.Panel6.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CHKRefreshTextAndNotes)
        Me.GroupBox1.Controls.Add(Me.CHKRefreshOnlyVisible)
        Me.GroupBox1.Controls.Add(Me.CHKAddConstraints)
        Me.GroupBox1.Controls.Add(Me.BTNTextCustomize)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CBPercentCompleteField)
        Me.GroupBox1.Controls.Add(Me.CHKIgnoreTimes)
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Heading)
        Me.GroupBox1.Controls.Add(Me.CHKupdatedependentsymbols)
        Me.GroupBox1.Controls.Add(Me.BTNConstraints)
        Me.GroupBox1.Controls.Add(Me.CHKSetIndividualPercentComplete)
        Me.GroupBox1.Controls.Add(Me.CHKRefreshAllColumns)
        Me.GroupBox1.Controls.Add(Me.CHKRefreshPC)
        Me.GroupBox1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(9, 140)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(310, 289)
        Me.GroupBox1.TabIndex = 2
        '
        'CHKAddConstraints
        '
        Me.CHKAddConstraints.AutoSize = True
        Me.CHKAddConstraints.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKAddConstraints.Location = New System.Drawing.Point(5, 253)
        Me.CHKAddConstraints.Name = "CHKAddConstraints"
        Me.CHKAddConstraints.Size = New System.Drawing.Size(109, 19)
        Me.CHKAddConstraints.TabIndex = 992
        Me.CHKAddConstraints.Text = "Add constraints"
        Me.CHKAddConstraints.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(155, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(102, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "% complete field:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox1_Heading
        '
        Me.GroupBox1_Heading.AutoSize = True
        Me.GroupBox1_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox1_Heading.Location = New System.Drawing.Point(4, 1)
        Me.GroupBox1_Heading.Name = "GroupBox1_Heading"
        Me.GroupBox1_Heading.Size = New System.Drawing.Size(106, 18)
        Me.GroupBox1_Heading.TabIndex = 990
        Me.GroupBox1_Heading.Text = "What to refresh"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label6.Location = New System.Drawing.Point(12, 127)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 15)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Obsolete symbols"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label7.Location = New System.Drawing.Point(14, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 15)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Inactive Project tasks:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(650, 37)
        Me.Panel2.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(9, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(565, 30)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Refresh a Milestones schedule from Microsoft Project"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.CBRefreshwith)
        Me.GroupBox3.Controls.Add(Me.Labelx)
        Me.GroupBox3.Controls.Add(Me.CHKResetDates)
        Me.GroupBox3.Controls.Add(Me.Panel5)
        Me.GroupBox3.Controls.Add(Me.LeavescheduleOpen)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 46)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(638, 88)
        Me.GroupBox3.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.CHKAppendTasks)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.CBNewSymbol)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.CHKHandleSlips)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.CHKReportExceptions)
        Me.GroupBox4.Controls.Add(Me.BTNSlipMarking)
        Me.GroupBox4.Controls.Add(Me.CHKHighlightInactive)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.BTNCustomize)
        Me.GroupBox4.Controls.Add(Me.CHKReportMissingProjectTasks)
        Me.GroupBox4.Controls.Add(Me.GroupBox4_Heading)
        Me.GroupBox4.Controls.Add(Me.CHKReportInactive)
        Me.GroupBox4.Controls.Add(Me.CHKHighlightObsoleteMilestones)
        Me.GroupBox4.Controls.Add(Me.CHKReportTasksNotTagged)
        Me.GroupBox4.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GroupBox4.Location = New System.Drawing.Point(336, 140)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(314, 289)
        Me.GroupBox4.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label4.Location = New System.Drawing.Point(14, 244)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(122, 15)
        Me.Label4.TabIndex = 1005
        Me.Label4.Text = "Untagged milestones:"
        '
        'CBNewSymbol
        '
        Me.CBNewSymbol.FormattingEnabled = True
        Me.CBNewSymbol.Location = New System.Drawing.Point(211, 143)
        Me.CBNewSymbol.Name = "CBNewSymbol"
        Me.CBNewSymbol.Size = New System.Drawing.Size(67, 26)
        Me.CBNewSymbol.TabIndex = 1004
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(3, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(177, 18)
        Me.Label3.TabIndex = 994
        Me.Label3.Text = "Reporting and slip handling"
        '
        'CHKHandleSlips
        '
        Me.CHKHandleSlips.AutoSize = True
        Me.CHKHandleSlips.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKHandleSlips.Location = New System.Drawing.Point(14, 99)
        Me.CHKHandleSlips.Name = "CHKHandleSlips"
        Me.CHKHandleSlips.Size = New System.Drawing.Size(90, 19)
        Me.CHKHandleSlips.TabIndex = 993
        Me.CHKHandleSlips.Text = "Handle slips"
        Me.CHKHandleSlips.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label2.Location = New System.Drawing.Point(14, 211)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 15)
        Me.Label2.TabIndex = 992
        Me.Label2.Text = "Missing Project tasks:"
        '
        'GroupBox4_Heading
        '
        Me.GroupBox4_Heading.AutoSize = True
        Me.GroupBox4_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox4_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox4_Heading.Location = New System.Drawing.Point(4, 2)
        Me.GroupBox4_Heading.Name = "GroupBox4_Heading"
        Me.GroupBox4_Heading.Size = New System.Drawing.Size(71, 18)
        Me.GroupBox4_Heading.TabIndex = 990
        Me.GroupBox4_Heading.Text = "New tasks"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel3.Controls.Add(Me.WIZHELPBUTTON)
        Me.Panel3.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel3.Location = New System.Drawing.Point(0, 435)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(650, 43)
        Me.Panel3.TabIndex = 5
        '
        'FormRefreshscreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(649, 478)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRefreshscreen"
        Me.TopMost = True
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents BTNCustomize As Button
    Public WithEvents ToolTip1 As ToolTip
    Public WithEvents CHKHighlightObsoleteMilestones As CheckBox
    Public WithEvents CHKRefreshOnlyVisible As CheckBox
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Label9 As Label
    Public WithEvents CBRefreshwith As ComboBox
    Public WithEvents Labelx As Label
    Public WithEvents CHKRefreshTextAndNotes As CheckBox
    Public WithEvents BTNTextCustomize As Button
    Public WithEvents BTNConstraints As Button
    Public WithEvents CHKReportMissingProjectTasks As CheckBox
    Public WithEvents CHKRefreshPC As CheckBox
    Public WithEvents CHKSetIndividualPercentComplete As CheckBox
    Public WithEvents CBPercentCompleteField As ComboBox
    Public WithEvents CHKRefreshAllColumns As CheckBox
    Public WithEvents CHKupdatedependentsymbols As CheckBox
    Public WithEvents CHKIgnoreTimes As CheckBox
    Public WithEvents BTNSlipMarking As Button
    Public WithEvents CHKReportExceptions As CheckBox
    Public WithEvents CHKResetDates As CheckBox
    Public WithEvents CHKAppendTasks As CheckBox
    Public WithEvents CHKReportTasksNotTagged As CheckBox
    Friend WithEvents Panel6 As Panel
    Friend WithEvents WIZFINISHBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents WIZHELPBUTTON As Button
    Public WithEvents LeavescheduleOpen As CheckBox
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents GroupBox1_Heading As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Public WithEvents CHKHighlightInactive As CheckBox
    Public WithEvents CHKReportInactive As CheckBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label11 As Label
    Friend WithEvents GroupBox3 As Panel
    Friend WithEvents GroupBox4 As Panel
    Friend WithEvents GroupBox4_Heading As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents ToolTip2 As ToolTip
    Friend WithEvents CHKHandleSlips As CheckBox
    Friend WithEvents CHKAddConstraints As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents CBNewSymbol As ComboBox
    Public WithEvents Label1 As Label
End Class
