<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormXLSRefreshOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSRefreshOptions))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.Panel()
        Me.CBRefreshwith = New System.Windows.Forms.ComboBox()
        Me.Labelx = New System.Windows.Forms.Label()
        Me.CHKResetDates = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Sheets = New System.Windows.Forms.ComboBox()
        Me.Refreshselectedrange = New System.Windows.Forms.CheckBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.GroupBox1_Heading = New System.Windows.Forms.Label()
        Me.CHKRefreshVisibleRows = New System.Windows.Forms.CheckBox()
        Me.CHKRefreshTextAndNotes = New System.Windows.Forms.CheckBox()
        Me.BTNTextCustomize = New System.Windows.Forms.Button()
        Me.CHKRefreshAllColumns = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CBPercentCompleteField = New System.Windows.Forms.ComboBox()
        Me.CHKRefreshPC = New System.Windows.Forms.CheckBox()
        Me.CHKSetIndividualPercentComplete = New System.Windows.Forms.CheckBox()
        Me.CHKIgnoreTimes = New System.Windows.Forms.CheckBox()
        Me.CHKupdatedependentsymbols = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.Panel()
        Me.GroupBox4_Heading = New System.Windows.Forms.Label()
        Me.CHKAppendTasks = New System.Windows.Forms.CheckBox()
        Me.BTNCustomize = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CHKHandleSlips = New System.Windows.Forms.CheckBox()
        Me.BTNSlipMarking = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CHKReportExceptions = New System.Windows.Forms.CheckBox()
        Me.CHKHighlightObsoleteMilestones = New System.Windows.Forms.CheckBox()
        Me.CBNewSymbol = New System.Windows.Forms.ComboBox()
        Me.CHKHighlightchangeddates = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CHKReportTasksNotTagged = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.WIZHELPBUTTON = New System.Windows.Forms.Button()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Label11.Size = New System.Drawing.Size(438, 30)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Refresh a Milestones schedule from Excel"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.CBRefreshwith)
        Me.GroupBox3.Controls.Add(Me.Labelx)
        Me.GroupBox3.Controls.Add(Me.CHKResetDates)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Sheets)
        Me.GroupBox3.Controls.Add(Me.Refreshselectedrange)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 46)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(638, 88)
        Me.GroupBox3.TabIndex = 1
        '
        'CBRefreshwith
        '
        Me.CBRefreshwith.BackColor = System.Drawing.SystemColors.Window
        Me.CBRefreshwith.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBRefreshwith.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBRefreshwith.Location = New System.Drawing.Point(107, 19)
        Me.CBRefreshwith.Name = "CBRefreshwith"
        Me.CBRefreshwith.Size = New System.Drawing.Size(203, 23)
        Me.CBRefreshwith.TabIndex = 1
        Me.CBRefreshwith.Text = "Unique ID"
        Me.ToolTip1.SetToolTip(Me.CBRefreshwith, "The column the chart was built or tagged with. Usually the Unique ID.")
        '
        'Labelx
        '
        Me.Labelx.BackColor = System.Drawing.Color.Transparent
        Me.Labelx.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Labelx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Labelx.Location = New System.Drawing.Point(10, 20)
        Me.Labelx.Name = "Labelx"
        Me.Labelx.Size = New System.Drawing.Size(112, 21)
        Me.Labelx.TabIndex = 0
        Me.Labelx.Text = "Refresh using:"
        Me.ToolTip1.SetToolTip(Me.Labelx, "The column used to match each chart symbol back to its spreadsheet row.")
        '
        'CHKResetDates
        '
        Me.CHKResetDates.BackColor = System.Drawing.Color.Transparent
        Me.CHKResetDates.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKResetDates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKResetDates.Location = New System.Drawing.Point(111, 48)
        Me.CHKResetDates.Name = "CHKResetDates"
        Me.CHKResetDates.Size = New System.Drawing.Size(200, 19)
        Me.CHKResetDates.TabIndex = 2
        Me.CHKResetDates.Text = "Reset date range after refresh"
        Me.ToolTip1.SetToolTip(Me.CHKResetDates, "Set the chart's date range again from the refreshed dates.")
        Me.CHKResetDates.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(320, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 21)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Sheet:"
        '
        'Sheets
        '
        Me.Sheets.BackColor = System.Drawing.SystemColors.Window
        Me.Sheets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Sheets.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Sheets.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Sheets.Location = New System.Drawing.Point(375, 19)
        Me.Sheets.Name = "Sheets"
        Me.Sheets.Size = New System.Drawing.Size(240, 23)
        Me.Sheets.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Sheets, "The worksheet to read the updated data from.")
        '
        'Refreshselectedrange
        '
        Me.Refreshselectedrange.BackColor = System.Drawing.Color.Transparent
        Me.Refreshselectedrange.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Refreshselectedrange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Refreshselectedrange.Location = New System.Drawing.Point(320, 48)
        Me.Refreshselectedrange.Name = "Refreshselectedrange"
        Me.Refreshselectedrange.Size = New System.Drawing.Size(240, 19)
        Me.Refreshselectedrange.TabIndex = 5
        Me.Refreshselectedrange.Text = "Refresh only selected range"
        Me.ToolTip1.SetToolTip(Me.Refreshselectedrange, "Refresh only the rows selected in Excel rather than the whole sheet.")
        Me.Refreshselectedrange.UseVisualStyleBackColor = False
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
        Me.GroupBox1.Controls.Add(Me.GroupBox1_Heading)
        Me.GroupBox1.Controls.Add(Me.CHKRefreshVisibleRows)
        Me.GroupBox1.Controls.Add(Me.CHKRefreshTextAndNotes)
        Me.GroupBox1.Controls.Add(Me.BTNTextCustomize)
        Me.GroupBox1.Controls.Add(Me.CHKRefreshAllColumns)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CBPercentCompleteField)
        Me.GroupBox1.Controls.Add(Me.CHKRefreshPC)
        Me.GroupBox1.Controls.Add(Me.CHKSetIndividualPercentComplete)
        Me.GroupBox1.Controls.Add(Me.CHKIgnoreTimes)
        Me.GroupBox1.Controls.Add(Me.CHKupdatedependentsymbols)
        Me.GroupBox1.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 140)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(310, 289)
        Me.GroupBox1.TabIndex = 2
        '
        'GroupBox1_Heading
        '
        Me.GroupBox1_Heading.AutoSize = True
        Me.GroupBox1_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox1_Heading.Location = New System.Drawing.Point(4, -2)
        Me.GroupBox1_Heading.Name = "GroupBox1_Heading"
        Me.GroupBox1_Heading.Size = New System.Drawing.Size(106, 18)
        Me.GroupBox1_Heading.TabIndex = 990
        Me.GroupBox1_Heading.Text = "What to refresh"
        '
        'CHKRefreshVisibleRows
        '
        Me.CHKRefreshVisibleRows.BackColor = System.Drawing.Color.Transparent
        Me.CHKRefreshVisibleRows.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKRefreshVisibleRows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKRefreshVisibleRows.Location = New System.Drawing.Point(5, 23)
        Me.CHKRefreshVisibleRows.Name = "CHKRefreshVisibleRows"
        Me.CHKRefreshVisibleRows.Size = New System.Drawing.Size(185, 19)
        Me.CHKRefreshVisibleRows.TabIndex = 0
        Me.CHKRefreshVisibleRows.Text = "Visible rows only"
        Me.ToolTip1.SetToolTip(Me.CHKRefreshVisibleRows, "Leave the rows Excel is hiding (filtered out, hidden, or in a collapsed group) al" &
        "one: their symbols are not refreshed.")
        Me.CHKRefreshVisibleRows.UseVisualStyleBackColor = False
        '
        'CHKRefreshTextAndNotes
        '
        Me.CHKRefreshTextAndNotes.BackColor = System.Drawing.Color.Transparent
        Me.CHKRefreshTextAndNotes.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKRefreshTextAndNotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKRefreshTextAndNotes.Location = New System.Drawing.Point(5, 56)
        Me.CHKRefreshTextAndNotes.Name = "CHKRefreshTextAndNotes"
        Me.CHKRefreshTextAndNotes.Size = New System.Drawing.Size(147, 18)
        Me.CHKRefreshTextAndNotes.TabIndex = 1
        Me.CHKRefreshTextAndNotes.Text = "Symbol text and notes"
        Me.ToolTip1.SetToolTip(Me.CHKRefreshTextAndNotes, "Updates the text and the notes attached to symbols. Customize says which symbols " &
        "and which columns.")
        Me.CHKRefreshTextAndNotes.UseVisualStyleBackColor = False
        '
        'BTNTextCustomize
        '
        Me.BTNTextCustomize.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNTextCustomize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNTextCustomize.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNTextCustomize.ForeColor = System.Drawing.Color.Black
        Me.BTNTextCustomize.Location = New System.Drawing.Point(158, 49)
        Me.BTNTextCustomize.Name = "BTNTextCustomize"
        Me.BTNTextCustomize.Size = New System.Drawing.Size(99, 24)
        Me.BTNTextCustomize.TabIndex = 2
        Me.BTNTextCustomize.Text = "Customize"
        Me.ToolTip1.SetToolTip(Me.BTNTextCustomize, "Which symbols get their text and notes refreshed -- tagged ones only, or all star" &
        "t and finish symbols -- and from which columns.")
        Me.BTNTextCustomize.UseVisualStyleBackColor = False
        '
        'CHKRefreshAllColumns
        '
        Me.CHKRefreshAllColumns.BackColor = System.Drawing.Color.Transparent
        Me.CHKRefreshAllColumns.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKRefreshAllColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKRefreshAllColumns.Location = New System.Drawing.Point(5, 88)
        Me.CHKRefreshAllColumns.Name = "CHKRefreshAllColumns"
        Me.CHKRefreshAllColumns.Size = New System.Drawing.Size(134, 19)
        Me.CHKRefreshAllColumns.TabIndex = 3
        Me.CHKRefreshAllColumns.Text = "Tagged columns"
        Me.ToolTip1.SetToolTip(Me.CHKRefreshAllColumns, "Re-read every column that was tagged with a spreadsheet column when the chart was" &
        " built. The rows must carry the Refresh using tag.")
        Me.CHKRefreshAllColumns.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(155, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "% complete column:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBPercentCompleteField
        '
        Me.CBPercentCompleteField.BackColor = System.Drawing.SystemColors.Window
        Me.CBPercentCompleteField.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBPercentCompleteField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBPercentCompleteField.IntegralHeight = False
        Me.CBPercentCompleteField.Location = New System.Drawing.Point(158, 119)
        Me.CBPercentCompleteField.Name = "CBPercentCompleteField"
        Me.CBPercentCompleteField.Size = New System.Drawing.Size(135, 23)
        Me.CBPercentCompleteField.TabIndex = 6
        Me.CBPercentCompleteField.Text = "% Complete"
        Me.ToolTip1.SetToolTip(Me.CBPercentCompleteField, "The column holding percent complete.")
        '
        'CHKRefreshPC
        '
        Me.CHKRefreshPC.BackColor = System.Drawing.Color.Transparent
        Me.CHKRefreshPC.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKRefreshPC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKRefreshPC.Location = New System.Drawing.Point(5, 121)
        Me.CHKRefreshPC.Name = "CHKRefreshPC"
        Me.CHKRefreshPC.Size = New System.Drawing.Size(134, 18)
        Me.CHKRefreshPC.TabIndex = 5
        Me.CHKRefreshPC.Text = "Percent complete"
        Me.ToolTip1.SetToolTip(Me.CHKRefreshPC, "Update percent complete from the spreadsheet.")
        Me.CHKRefreshPC.UseVisualStyleBackColor = False
        '
        'CHKSetIndividualPercentComplete
        '
        Me.CHKSetIndividualPercentComplete.BackColor = System.Drawing.Color.Transparent
        Me.CHKSetIndividualPercentComplete.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKSetIndividualPercentComplete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKSetIndividualPercentComplete.Location = New System.Drawing.Point(5, 153)
        Me.CHKSetIndividualPercentComplete.Name = "CHKSetIndividualPercentComplete"
        Me.CHKSetIndividualPercentComplete.Size = New System.Drawing.Size(298, 20)
        Me.CHKSetIndividualPercentComplete.TabIndex = 7
        Me.CHKSetIndividualPercentComplete.Text = "Percent complete for individual bars and symbols"
        Me.ToolTip1.SetToolTip(Me.CHKSetIndividualPercentComplete, "Fill each bar and symbol to its own percent complete rather than the task's. Usef" &
        "ul when a row carries several symbols or bars.")
        Me.CHKSetIndividualPercentComplete.UseVisualStyleBackColor = False
        '
        'CHKIgnoreTimes
        '
        Me.CHKIgnoreTimes.BackColor = System.Drawing.Color.Transparent
        Me.CHKIgnoreTimes.Checked = True
        Me.CHKIgnoreTimes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKIgnoreTimes.Enabled = False
        Me.CHKIgnoreTimes.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKIgnoreTimes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKIgnoreTimes.Location = New System.Drawing.Point(5, 187)
        Me.CHKIgnoreTimes.Name = "CHKIgnoreTimes"
        Me.CHKIgnoreTimes.Size = New System.Drawing.Size(240, 19)
        Me.CHKIgnoreTimes.TabIndex = 8
        Me.CHKIgnoreTimes.Text = "Ignore times (compare date only)"
        Me.ToolTip1.SetToolTip(Me.CHKIgnoreTimes, "Changes the date but not the time of a symbol. Not available for Excel yet.")
        Me.CHKIgnoreTimes.UseVisualStyleBackColor = False
        '
        'CHKupdatedependentsymbols
        '
        Me.CHKupdatedependentsymbols.BackColor = System.Drawing.Color.Transparent
        Me.CHKupdatedependentsymbols.Enabled = False
        Me.CHKupdatedependentsymbols.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKupdatedependentsymbols.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKupdatedependentsymbols.Location = New System.Drawing.Point(5, 220)
        Me.CHKupdatedependentsymbols.Name = "CHKupdatedependentsymbols"
        Me.CHKupdatedependentsymbols.Size = New System.Drawing.Size(226, 19)
        Me.CHKupdatedependentsymbols.TabIndex = 9
        Me.CHKupdatedependentsymbols.Text = "Update dependent symbols"
        Me.ToolTip1.SetToolTip(Me.CHKupdatedependentsymbols, "Move dependent symbols when a symbol date is changed by the refresh. Not availabl" &
        "e for Excel yet.")
        Me.CHKupdatedependentsymbols.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.GroupBox4_Heading)
        Me.GroupBox4.Controls.Add(Me.CHKAppendTasks)
        Me.GroupBox4.Controls.Add(Me.BTNCustomize)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.CHKHandleSlips)
        Me.GroupBox4.Controls.Add(Me.BTNSlipMarking)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.CHKReportExceptions)
        Me.GroupBox4.Controls.Add(Me.CHKHighlightObsoleteMilestones)
        Me.GroupBox4.Controls.Add(Me.CBNewSymbol)
        Me.GroupBox4.Controls.Add(Me.CHKHighlightchangeddates)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.CHKReportTasksNotTagged)
        Me.GroupBox4.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GroupBox4.Location = New System.Drawing.Point(336, 140)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(314, 289)
        Me.GroupBox4.TabIndex = 4
        '
        'GroupBox4_Heading
        '
        Me.GroupBox4_Heading.AutoSize = True
        Me.GroupBox4_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox4_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox4_Heading.Location = New System.Drawing.Point(4, -1)
        Me.GroupBox4_Heading.Name = "GroupBox4_Heading"
        Me.GroupBox4_Heading.Size = New System.Drawing.Size(71, 18)
        Me.GroupBox4_Heading.TabIndex = 990
        Me.GroupBox4_Heading.Text = "New tasks"
        '
        'CHKAppendTasks
        '
        Me.CHKAppendTasks.BackColor = System.Drawing.Color.Transparent
        Me.CHKAppendTasks.Enabled = False
        Me.CHKAppendTasks.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKAppendTasks.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKAppendTasks.Location = New System.Drawing.Point(14, 23)
        Me.CHKAppendTasks.Name = "CHKAppendTasks"
        Me.CHKAppendTasks.Size = New System.Drawing.Size(109, 19)
        Me.CHKAppendTasks.TabIndex = 0
        Me.CHKAppendTasks.Text = "Append/merge"
        Me.ToolTip1.SetToolTip(Me.CHKAppendTasks, "Add the spreadsheet rows that are not yet on this chart. Not available for Excel " &
        "yet.")
        Me.CHKAppendTasks.UseVisualStyleBackColor = False
        '
        'BTNCustomize
        '
        Me.BTNCustomize.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNCustomize.Enabled = False
        Me.BTNCustomize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNCustomize.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNCustomize.ForeColor = System.Drawing.Color.Black
        Me.BTNCustomize.Location = New System.Drawing.Point(129, 19)
        Me.BTNCustomize.Name = "BTNCustomize"
        Me.BTNCustomize.Size = New System.Drawing.Size(99, 24)
        Me.BTNCustomize.TabIndex = 1
        Me.BTNCustomize.Text = "Customize"
        Me.ToolTip1.SetToolTip(Me.BTNCustomize, "Where the new rows go and how they are drawn. Not available for Excel yet.")
        Me.BTNCustomize.UseVisualStyleBackColor = False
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
        Me.CHKHandleSlips.TabIndex = 2
        Me.CHKHandleSlips.Text = "Handle slips"
        Me.ToolTip1.SetToolTip(Me.CHKHandleSlips, "Mark the symbols whose dates the refresh moved: Customize says how.")
        Me.CHKHandleSlips.UseVisualStyleBackColor = True
        '
        'BTNSlipMarking
        '
        Me.BTNSlipMarking.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNSlipMarking.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNSlipMarking.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTNSlipMarking.ForeColor = System.Drawing.Color.Black
        Me.BTNSlipMarking.Location = New System.Drawing.Point(129, 93)
        Me.BTNSlipMarking.Name = "BTNSlipMarking"
        Me.BTNSlipMarking.Size = New System.Drawing.Size(99, 24)
        Me.BTNSlipMarking.TabIndex = 3
        Me.BTNSlipMarking.Text = "Customize"
        Me.ToolTip1.SetToolTip(Me.BTNSlipMarking, "What the chart shows for a symbol whose date the refresh moved: the highlight, a " &
        "restyle, a note, an anchor at the old date, a baseline symbol, or just the repor" &
        "t.")
        Me.BTNSlipMarking.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label6.Location = New System.Drawing.Point(12, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 15)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Obsolete symbols"
        '
        'CHKReportExceptions
        '
        Me.CHKReportExceptions.BackColor = System.Drawing.Color.Transparent
        Me.CHKReportExceptions.Enabled = False
        Me.CHKReportExceptions.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKReportExceptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKReportExceptions.Location = New System.Drawing.Point(14, 150)
        Me.CHKReportExceptions.Name = "CHKReportExceptions"
        Me.CHKReportExceptions.Size = New System.Drawing.Size(65, 19)
        Me.CHKReportExceptions.TabIndex = 4
        Me.CHKReportExceptions.Text = "Report"
        Me.ToolTip1.SetToolTip(Me.CHKReportExceptions, "Symbols on the chart whose rows are no longer in the spreadsheet will be reported" &
        ". Not available for Excel yet.")
        Me.CHKReportExceptions.UseVisualStyleBackColor = False
        '
        'CHKHighlightObsoleteMilestones
        '
        Me.CHKHighlightObsoleteMilestones.BackColor = System.Drawing.Color.Transparent
        Me.CHKHighlightObsoleteMilestones.Enabled = False
        Me.CHKHighlightObsoleteMilestones.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKHighlightObsoleteMilestones.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKHighlightObsoleteMilestones.Location = New System.Drawing.Point(91, 150)
        Me.CHKHighlightObsoleteMilestones.Name = "CHKHighlightObsoleteMilestones"
        Me.CHKHighlightObsoleteMilestones.Size = New System.Drawing.Size(114, 19)
        Me.CHKHighlightObsoleteMilestones.TabIndex = 5
        Me.CHKHighlightObsoleteMilestones.Text = "Change symbol"
        Me.ToolTip1.SetToolTip(Me.CHKHighlightObsoleteMilestones, "Change a symbol whose row is gone to the toolbox symbol on the right. Not availab" &
        "le for Excel yet.")
        Me.CHKHighlightObsoleteMilestones.UseVisualStyleBackColor = False
        '
        'CBNewSymbol
        '
        Me.CBNewSymbol.Enabled = False
        Me.CBNewSymbol.FormattingEnabled = True
        Me.CBNewSymbol.Location = New System.Drawing.Point(211, 143)
        Me.CBNewSymbol.Name = "CBNewSymbol"
        Me.CBNewSymbol.Size = New System.Drawing.Size(67, 26)
        Me.CBNewSymbol.TabIndex = 6
        '
        'CHKHighlightchangeddates
        '
        Me.CHKHighlightchangeddates.BackColor = System.Drawing.Color.Transparent
        Me.CHKHighlightchangeddates.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKHighlightchangeddates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKHighlightchangeddates.Location = New System.Drawing.Point(14, 182)
        Me.CHKHighlightchangeddates.Name = "CHKHighlightchangeddates"
        Me.CHKHighlightchangeddates.Size = New System.Drawing.Size(200, 19)
        Me.CHKHighlightchangeddates.TabIndex = 7
        Me.CHKHighlightchangeddates.Text = "Highlight changed dates"
        Me.ToolTip1.SetToolTip(Me.CHKHighlightchangeddates, "Mark the symbols whose dates moved, so the changes stand out.")
        Me.CHKHighlightchangeddates.UseVisualStyleBackColor = False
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
        'CHKReportTasksNotTagged
        '
        Me.CHKReportTasksNotTagged.BackColor = System.Drawing.Color.Transparent
        Me.CHKReportTasksNotTagged.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CHKReportTasksNotTagged.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHKReportTasksNotTagged.Location = New System.Drawing.Point(140, 244)
        Me.CHKReportTasksNotTagged.Name = "CHKReportTasksNotTagged"
        Me.CHKReportTasksNotTagged.Size = New System.Drawing.Size(89, 19)
        Me.CHKReportTasksNotTagged.TabIndex = 8
        Me.CHKReportTasksNotTagged.Text = "Report"
        Me.ToolTip1.SetToolTip(Me.CHKReportTasksNotTagged, "List the chart's symbols that carry no tag, since those cannot be matched to a ro" &
        "w.")
        Me.CHKReportTasksNotTagged.UseVisualStyleBackColor = False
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
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(280, 1)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 1
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close without refreshing the chart.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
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
        Me.WIZHELPBUTTON.TabIndex = 0
        Me.WIZHELPBUTTON.Text = "help"
        Me.ToolTip1.SetToolTip(Me.WIZHELPBUTTON, "Get help for this screen.")
        Me.WIZHELPBUTTON.UseVisualStyleBackColor = False
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(539, 1)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 2
        Me.WIZFINISHBUTTON.Text = "refresh"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Refresh the chart now, using the options on this page.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'FormXLSRefreshOptions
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
        Me.Name = "FormXLSRefreshOptions"
        Me.Text = "Refresh a Milestones schedule from Excel"
        Me.TopMost = True
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label11 As Label
    Friend WithEvents GroupBox3 As Panel
    Friend WithEvents Labelx As Label
    Public WithEvents CBRefreshwith As ComboBox
    Friend WithEvents CHKResetDates As CheckBox
    Friend WithEvents Label7 As Label
    Public WithEvents Sheets As ComboBox
    Friend WithEvents Refreshselectedrange As CheckBox
    Friend WithEvents Panel6 As Panel
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents GroupBox1_Heading As Label
    Friend WithEvents CHKRefreshVisibleRows As CheckBox
    Friend WithEvents CHKRefreshTextAndNotes As CheckBox
    Friend WithEvents BTNTextCustomize As Button
    Friend WithEvents CHKRefreshAllColumns As CheckBox
    Friend WithEvents Label1 As Label
    Public WithEvents CBPercentCompleteField As ComboBox
    Friend WithEvents CHKRefreshPC As CheckBox
    Friend WithEvents CHKSetIndividualPercentComplete As CheckBox
    Friend WithEvents CHKIgnoreTimes As CheckBox
    Friend WithEvents CHKupdatedependentsymbols As CheckBox
    Friend WithEvents GroupBox4 As Panel
    Friend WithEvents GroupBox4_Heading As Label
    Friend WithEvents CHKAppendTasks As CheckBox
    Friend WithEvents BTNCustomize As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents CHKHandleSlips As CheckBox
    Friend WithEvents BTNSlipMarking As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents CHKReportExceptions As CheckBox
    Friend WithEvents CHKHighlightObsoleteMilestones As CheckBox
    Friend WithEvents CBNewSymbol As ComboBox
    Friend WithEvents CHKHighlightchangeddates As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents CHKReportTasksNotTagged As CheckBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents WIZHELPBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents WIZFINISHBUTTON As Button
    Public WithEvents ToolTip1 As ToolTip
End Class
