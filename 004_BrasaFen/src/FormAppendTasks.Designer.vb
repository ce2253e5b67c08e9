<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormAppendTasks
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAppendTasks))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RBAppendAllTasks = New System.Windows.Forms.RadioButton()
        Me.RBAppendTasksWithFlag = New System.Windows.Forms.RadioButton()
        Me.BTNCustomize = New System.Windows.Forms.Button()
        Me.CBFlagged = New System.Windows.Forms.ComboBox()
        Me.RBAppendAtBottom = New System.Windows.Forms.RadioButton()
        Me.RBAddorMergeonSpecifiedRow = New System.Windows.Forms.RadioButton()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.CBMilestonesRowToAppend = New System.Windows.Forms.ComboBox()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.CBToolboxrow = New System.Windows.Forms.ComboBox()
        Me.CBsymbologyfield = New System.Windows.Forms.ComboBox()
        Me.CBSymbologyRowField = New System.Windows.Forms.ComboBox()
        Me.LBSymbologyRowField = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GRPTasks = New System.Windows.Forms.Panel()
        Me.GRPTasks_Heading = New System.Windows.Forms.Label()
        Me.GRPTasks_Rule = New System.Windows.Forms.Panel()
        Me.GRPAddTasks = New System.Windows.Forms.Panel()
        Me.ToolboxRowLabel = New System.Windows.Forms.Label()
        Me.Symbologylabel = New System.Windows.Forms.Label()
        Me.RBUseTheseFieldsForSymbology = New System.Windows.Forms.RadioButton()
        Me.RBUseCustomSymbology = New System.Windows.Forms.RadioButton()
        Me.PanelPlacementRadios = New System.Windows.Forms.Panel()
        Me.GRPAddTasks_Heading = New System.Windows.Forms.Label()
        Me.GRPAddTasks_Rule = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GRPTasks.SuspendLayout()
        Me.GRPAddTasks.SuspendLayout()
        Me.PanelPlacementRadios.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'RBAppendAllTasks
        '
        Me.RBAppendAllTasks.AutoSize = True
        Me.RBAppendAllTasks.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBAppendAllTasks.ForeColor = System.Drawing.Color.Black
        Me.RBAppendAllTasks.Location = New System.Drawing.Point(27, 67)
        Me.RBAppendAllTasks.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RBAppendAllTasks.Name = "RBAppendAllTasks"
        Me.RBAppendAllTasks.Size = New System.Drawing.Size(70, 19)
        Me.RBAppendAllTasks.TabIndex = 4
        Me.RBAppendAllTasks.TabStop = True
        Me.RBAppendAllTasks.Text = "All Tasks"
        Me.ToolTip1.SetToolTip(Me.RBAppendAllTasks, "Add all tasks which are not already on the schedule.")
        Me.RBAppendAllTasks.UseVisualStyleBackColor = True
        '
        'RBAppendTasksWithFlag
        '
        Me.RBAppendTasksWithFlag.AutoSize = True
        Me.RBAppendTasksWithFlag.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBAppendTasksWithFlag.ForeColor = System.Drawing.Color.Black
        Me.RBAppendTasksWithFlag.Location = New System.Drawing.Point(224, 64)
        Me.RBAppendTasksWithFlag.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RBAppendTasksWithFlag.Name = "RBAppendTasksWithFlag"
        Me.RBAppendTasksWithFlag.Size = New System.Drawing.Size(127, 19)
        Me.RBAppendTasksWithFlag.TabIndex = 5
        Me.RBAppendTasksWithFlag.TabStop = True
        Me.RBAppendTasksWithFlag.Text = "Tasks with this flag:"
        Me.ToolTip1.SetToolTip(Me.RBAppendTasksWithFlag, "Add only tasks with this flag field set to Yes.")
        Me.RBAppendTasksWithFlag.UseVisualStyleBackColor = True
        '
        'BTNCustomize
        '
        Me.BTNCustomize.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNCustomize.FlatAppearance.BorderSize = 0
        Me.BTNCustomize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BTNCustomize.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNCustomize.ForeColor = System.Drawing.Color.Black
        Me.BTNCustomize.Location = New System.Drawing.Point(42, 142)
        Me.BTNCustomize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BTNCustomize.Name = "BTNCustomize"
        Me.BTNCustomize.Size = New System.Drawing.Size(144, 28)
        Me.BTNCustomize.TabIndex = 1
        Me.BTNCustomize.Text = "Customize symbology"
        Me.ToolTip1.SetToolTip(Me.BTNCustomize, "Pick the Microsoft Project date fields to add, and choose their corresponding Mil" &
        "estones symbols and bars.")
        Me.BTNCustomize.UseVisualStyleBackColor = False
        '
        'CBFlagged
        '
        Me.CBFlagged.BackColor = System.Drawing.SystemColors.Window
        Me.CBFlagged.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBFlagged.FormattingEnabled = True
        Me.CBFlagged.Items.AddRange(New Object() {"Flag 1", "Flag 2", "Flag 3", "Flag 4", "Flag 5", "Flag 6", "Flag 7"})
        Me.CBFlagged.Location = New System.Drawing.Point(224, 87)
        Me.CBFlagged.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CBFlagged.Name = "CBFlagged"
        Me.CBFlagged.Size = New System.Drawing.Size(210, 23)
        Me.CBFlagged.TabIndex = 6
        Me.CBFlagged.Text = "Flag 1"
        Me.ToolTip1.SetToolTip(Me.CBFlagged, "Microsoft Project Flag field to use.")
        '
        'RBAppendAtBottom
        '
        Me.RBAppendAtBottom.AutoSize = True
        Me.RBAppendAtBottom.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBAppendAtBottom.ForeColor = System.Drawing.Color.Black
        Me.RBAppendAtBottom.Location = New System.Drawing.Point(0, 0)
        Me.RBAppendAtBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RBAppendAtBottom.Name = "RBAppendAtBottom"
        Me.RBAppendAtBottom.Size = New System.Drawing.Size(80, 19)
        Me.RBAppendAtBottom.TabIndex = 4
        Me.RBAppendAtBottom.TabStop = True
        Me.RBAppendAtBottom.Text = "At bottom"
        Me.ToolTip1.SetToolTip(Me.RBAppendAtBottom, "Add each new task as a new row at the bottom of the chart.")
        Me.RBAppendAtBottom.UseVisualStyleBackColor = True
        '
        'RBAddorMergeonSpecifiedRow
        '
        Me.RBAddorMergeonSpecifiedRow.AutoSize = True
        Me.RBAddorMergeonSpecifiedRow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RBAddorMergeonSpecifiedRow.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBAddorMergeonSpecifiedRow.ForeColor = System.Drawing.Color.Black
        Me.RBAddorMergeonSpecifiedRow.Location = New System.Drawing.Point(0, 37)
        Me.RBAddorMergeonSpecifiedRow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RBAddorMergeonSpecifiedRow.Name = "RBAddorMergeonSpecifiedRow"
        Me.RBAddorMergeonSpecifiedRow.Size = New System.Drawing.Size(156, 19)
        Me.RBAddorMergeonSpecifiedRow.TabIndex = 5
        Me.RBAddorMergeonSpecifiedRow.TabStop = True
        Me.RBAddorMergeonSpecifiedRow.Text = "Merge on rows specified "
        Me.ToolTip1.SetToolTip(Me.RBAddorMergeonSpecifiedRow, "Put each new task's symbols on the chart row its number field names, leaving that " &
        "row's text alone -- how a swim lane chart takes new tasks. Preset for a Coded Sy" &
        "mbols and Bars chart.")
        Me.RBAddorMergeonSpecifiedRow.UseVisualStyleBackColor = True
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(408, 5)
        Me.WIZFINISHBUTTON.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 1
        Me.WIZFINISHBUTTON.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Append the tasks to the schedule.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'CBMilestonesRowToAppend
        '
        Me.CBMilestonesRowToAppend.BackColor = System.Drawing.SystemColors.Window
        Me.CBMilestonesRowToAppend.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBMilestonesRowToAppend.FormattingEnabled = True
        Me.CBMilestonesRowToAppend.Location = New System.Drawing.Point(189, 64)
        Me.CBMilestonesRowToAppend.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CBMilestonesRowToAppend.Name = "CBMilestonesRowToAppend"
        Me.CBMilestonesRowToAppend.Size = New System.Drawing.Size(101, 23)
        Me.CBMilestonesRowToAppend.TabIndex = 6
        Me.CBMilestonesRowToAppend.Text = "Number 1"
        Me.ToolTip1.SetToolTip(Me.CBMilestonesRowToAppend, "The Microsoft Project field holding the chart row each appended task goes on.")
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(8, 5)
        Me.WIZCANCELBUTTON.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 0
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'CBToolboxrow
        '
        Me.CBToolboxrow.BackColor = System.Drawing.SystemColors.Window
        Me.CBToolboxrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBToolboxrow.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBToolboxrow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBToolboxrow.Items.AddRange(New Object() {"Number 1", "Number 2", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 20", "Outline Code 1", "Outline Code 2", "Outline Code 3", "Outline Code 4", "Outline Code 5", "Outline Code 6", "Outline Code 7", "Outline Code 8", "Outline Code 9", "Outline Code 10", "Text 1", "Text 2", "Text 3", "Text 4", "Text 5", "Text 6", "Text 7", "Text 8", "Text 9", "Text 10", "Text 11", "Text 12", "Text 13", "Text 14", "Text 15", "Text 16", "Text 17", "Text 18", "Text 19", "Text 20", "Text 21", "Text 22", "Text 23", "Text 24", "Text 25", "Text 26", "Text 27", "Text 28", "Text 29", "Text 30"})
        Me.CBToolboxrow.Location = New System.Drawing.Point(315, 210)
        Me.CBToolboxrow.Name = "CBToolboxrow"
        Me.CBToolboxrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBToolboxrow.Size = New System.Drawing.Size(108, 23)
        Me.CBToolboxrow.TabIndex = 999
        Me.CBToolboxrow.Text = "Number 3"
        Me.ToolTip1.SetToolTip(Me.CBToolboxrow, "The field used to indicate the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Milestones toolbox row.")
        '
        'CBsymbologyfield
        '
        Me.CBsymbologyfield.BackColor = System.Drawing.SystemColors.Window
        Me.CBsymbologyfield.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBsymbologyfield.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBsymbologyfield.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBsymbologyfield.Items.AddRange(New Object() {"Number 1", "Number 2", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 20", "Outline Code 1", "Outline Code 2", "Outline Code 3", "Outline Code 4", "Outline Code 5", "Outline Code 6", "Outline Code 7", "Outline Code 8", "Outline Code 9", "Outline Code 10", "Text 1", "Text 2", "Text 3", "Text 4", "Text 5", "Text 6", "Text 7", "Text 8", "Text 9", "Text 10", "Text 11", "Text 12", "Text 13", "Text 14", "Text 15", "Text 16", "Text 17", "Text 18", "Text 19", "Text 20", "Text 21", "Text 22", "Text 23", "Text 24", "Text 25", "Text 26", "Text 27", "Text 28", "Text 29", "Text 30"})
        Me.CBsymbologyfield.Location = New System.Drawing.Point(315, 174)
        Me.CBsymbologyfield.Name = "CBsymbologyfield"
        Me.CBsymbologyfield.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBsymbologyfield.Size = New System.Drawing.Size(108, 23)
        Me.CBsymbologyfield.TabIndex = 997
        Me.CBsymbologyfield.Text = "Number 2"
        Me.ToolTip1.SetToolTip(Me.CBsymbologyfield, "The Microsoft Project field which " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "indicates which dates should be " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "shown for each task.")
        '
        'CBSymbologyRowField
        '
        Me.CBSymbologyRowField.BackColor = System.Drawing.SystemColors.Window
        Me.CBSymbologyRowField.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBSymbologyRowField.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBSymbologyRowField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBSymbologyRowField.FormattingEnabled = True
        Me.CBSymbologyRowField.Location = New System.Drawing.Point(315, 138)
        Me.CBSymbologyRowField.Name = "CBSymbologyRowField"
        Me.CBSymbologyRowField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBSymbologyRowField.Size = New System.Drawing.Size(108, 23)
        Me.CBSymbologyRowField.TabIndex = 995
        Me.CBSymbologyRowField.Text = "Number 1"
        '
        'LBSymbologyRowField
        '
        Me.LBSymbologyRowField.BackColor = System.Drawing.Color.Transparent
        Me.LBSymbologyRowField.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBSymbologyRowField.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LBSymbologyRowField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBSymbologyRowField.Location = New System.Drawing.Point(237, 143)
        Me.LBSymbologyRowField.Name = "LBSymbologyRowField"
        Me.LBSymbologyRowField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBSymbologyRowField.Size = New System.Drawing.Size(72, 18)
        Me.LBSymbologyRowField.TabIndex = 994
        Me.LBSymbologyRowField.Text = "Row"
        Me.LBSymbologyRowField.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(220, 43)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 15)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "field set to Yes."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(220, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(155, 15)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Add only tasks with this flag"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(24, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(135, 15)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "already on the schedule."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(24, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(148, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Add all tasks which are not"
        '
        'GRPTasks
        '
        Me.GRPTasks.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GRPTasks.BackColor = System.Drawing.Color.White
        Me.GRPTasks.Controls.Add(Me.Label9)
        Me.GRPTasks.Controls.Add(Me.Label8)
        Me.GRPTasks.Controls.Add(Me.Label7)
        Me.GRPTasks.Controls.Add(Me.Label6)
        Me.GRPTasks.Controls.Add(Me.RBAppendAllTasks)
        Me.GRPTasks.Controls.Add(Me.RBAppendTasksWithFlag)
        Me.GRPTasks.Controls.Add(Me.CBFlagged)
        Me.GRPTasks.Controls.Add(Me.GRPTasks_Heading)
        Me.GRPTasks.Controls.Add(Me.GRPTasks_Rule)
        Me.GRPTasks.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GRPTasks.Location = New System.Drawing.Point(13, 44)
        Me.GRPTasks.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GRPTasks.Name = "GRPTasks"
        Me.GRPTasks.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GRPTasks.Size = New System.Drawing.Size(477, 126)
        Me.GRPTasks.TabIndex = 1
        '
        'GRPTasks_Heading
        '
        Me.GRPTasks_Heading.AutoSize = True
        Me.GRPTasks_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GRPTasks_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GRPTasks_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GRPTasks_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GRPTasks_Heading.Name = "GRPTasks_Heading"
        Me.GRPTasks_Heading.Size = New System.Drawing.Size(106, 18)
        Me.GRPTasks_Heading.TabIndex = 990
        Me.GRPTasks_Heading.Text = "Tasks to bring in"
        '
        'GRPTasks_Rule
        '
        Me.GRPTasks_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GRPTasks_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GRPTasks_Rule.Name = "GRPTasks_Rule"
        Me.GRPTasks_Rule.Size = New System.Drawing.Size(469, 1)
        Me.GRPTasks_Rule.TabIndex = 991
        '
        'GRPAddTasks
        '
        Me.GRPAddTasks.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GRPAddTasks.BackColor = System.Drawing.Color.White
        Me.GRPAddTasks.Controls.Add(Me.CBSymbologyRowField)
        Me.GRPAddTasks.Controls.Add(Me.LBSymbologyRowField)
        Me.GRPAddTasks.Controls.Add(Me.CBToolboxrow)
        Me.GRPAddTasks.Controls.Add(Me.CBsymbologyfield)
        Me.GRPAddTasks.Controls.Add(Me.ToolboxRowLabel)
        Me.GRPAddTasks.Controls.Add(Me.Symbologylabel)
        Me.GRPAddTasks.Controls.Add(Me.RBUseTheseFieldsForSymbology)
        Me.GRPAddTasks.Controls.Add(Me.RBUseCustomSymbology)
        Me.GRPAddTasks.Controls.Add(Me.BTNCustomize)
        Me.GRPAddTasks.Controls.Add(Me.CBMilestonesRowToAppend)
        Me.GRPAddTasks.Controls.Add(Me.PanelPlacementRadios)
        Me.GRPAddTasks.Controls.Add(Me.GRPAddTasks_Heading)
        Me.GRPAddTasks.Controls.Add(Me.GRPAddTasks_Rule)
        Me.GRPAddTasks.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GRPAddTasks.Location = New System.Drawing.Point(13, 178)
        Me.GRPAddTasks.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GRPAddTasks.Name = "GRPAddTasks"
        Me.GRPAddTasks.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GRPAddTasks.Size = New System.Drawing.Size(477, 260)
        Me.GRPAddTasks.TabIndex = 2
        '
        'ToolboxRowLabel
        '
        Me.ToolboxRowLabel.BackColor = System.Drawing.Color.Transparent
        Me.ToolboxRowLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolboxRowLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolboxRowLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolboxRowLabel.Location = New System.Drawing.Point(237, 215)
        Me.ToolboxRowLabel.Name = "ToolboxRowLabel"
        Me.ToolboxRowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolboxRowLabel.Size = New System.Drawing.Size(72, 18)
        Me.ToolboxRowLabel.TabIndex = 998
        Me.ToolboxRowLabel.Text = "Toolbox"
        Me.ToolboxRowLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Symbologylabel
        '
        Me.Symbologylabel.BackColor = System.Drawing.Color.Transparent
        Me.Symbologylabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Symbologylabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbologylabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Symbologylabel.Location = New System.Drawing.Point(237, 179)
        Me.Symbologylabel.Name = "Symbologylabel"
        Me.Symbologylabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Symbologylabel.Size = New System.Drawing.Size(72, 18)
        Me.Symbologylabel.TabIndex = 996
        Me.Symbologylabel.Text = "Symbology"
        Me.Symbologylabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RBUseTheseFieldsForSymbology
        '
        Me.RBUseTheseFieldsForSymbology.AutoSize = True
        Me.RBUseTheseFieldsForSymbology.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBUseTheseFieldsForSymbology.Location = New System.Drawing.Point(209, 113)
        Me.RBUseTheseFieldsForSymbology.Name = "RBUseTheseFieldsForSymbology"
        Me.RBUseTheseFieldsForSymbology.Size = New System.Drawing.Size(226, 19)
        Me.RBUseTheseFieldsForSymbology.TabIndex = 993
        Me.RBUseTheseFieldsForSymbology.TabStop = True
        Me.RBUseTheseFieldsForSymbology.Text = "Use these project fields for symbology"
        Me.RBUseTheseFieldsForSymbology.UseVisualStyleBackColor = True
        '
        'RBUseCustomSymbology
        '
        Me.RBUseCustomSymbology.AutoSize = True
        Me.RBUseCustomSymbology.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBUseCustomSymbology.Location = New System.Drawing.Point(16, 113)
        Me.RBUseCustomSymbology.Name = "RBUseCustomSymbology"
        Me.RBUseCustomSymbology.Size = New System.Drawing.Size(152, 19)
        Me.RBUseCustomSymbology.TabIndex = 992
        Me.RBUseCustomSymbology.TabStop = True
        Me.RBUseCustomSymbology.Text = "Use Custom Symbology"
        Me.RBUseCustomSymbology.UseVisualStyleBackColor = True
        '
        'PanelPlacementRadios
        '
        Me.PanelPlacementRadios.BackColor = System.Drawing.Color.Transparent
        Me.PanelPlacementRadios.Controls.Add(Me.RBAppendAtBottom)
        Me.PanelPlacementRadios.Controls.Add(Me.RBAddorMergeonSpecifiedRow)
        Me.PanelPlacementRadios.Location = New System.Drawing.Point(16, 28)
        Me.PanelPlacementRadios.Name = "PanelPlacementRadios"
        Me.PanelPlacementRadios.Size = New System.Drawing.Size(180, 58)
        Me.PanelPlacementRadios.TabIndex = 990
        '
        'GRPAddTasks_Heading
        '
        Me.GRPAddTasks_Heading.AutoSize = True
        Me.GRPAddTasks_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GRPAddTasks_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GRPAddTasks_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GRPAddTasks_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GRPAddTasks_Heading.Name = "GRPAddTasks_Heading"
        Me.GRPAddTasks_Heading.Size = New System.Drawing.Size(97, 18)
        Me.GRPAddTasks_Heading.TabIndex = 990
        Me.GRPAddTasks_Heading.Text = "Add new tasks"
        '
        'GRPAddTasks_Rule
        '
        Me.GRPAddTasks_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GRPAddTasks_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GRPAddTasks_Rule.Name = "GRPAddTasks_Rule"
        Me.GRPAddTasks_Rule.Size = New System.Drawing.Size(469, 1)
        Me.GRPAddTasks_Rule.TabIndex = 991
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(505, 37)
        Me.Panel1.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(9, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(297, 21)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Append or merge tasks during refresh"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 478)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(505, 42)
        Me.Panel2.TabIndex = 4
        '
        'FormAppendTasks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(507, 520)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GRPTasks)
        Me.Controls.Add(Me.GRPAddTasks)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAppendTasks"
        Me.Text = "  "
        Me.TopMost = True
        Me.GRPTasks.ResumeLayout(False)
        Me.GRPTasks.PerformLayout()
        Me.GRPAddTasks.ResumeLayout(False)
        Me.GRPAddTasks.PerformLayout()
        Me.PanelPlacementRadios.ResumeLayout(False)
        Me.PanelPlacementRadios.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents ToolTip1 As ToolTip
    Friend WithEvents RBAppendAllTasks As RadioButton
    Friend WithEvents RBAppendTasksWithFlag As RadioButton
    Friend WithEvents BTNCustomize As Button
    Friend WithEvents CBFlagged As ComboBox
    Friend WithEvents RBAppendAtBottom As RadioButton
    Friend WithEvents RBAddorMergeonSpecifiedRow As RadioButton
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents GRPTasks As Panel
    Friend WithEvents GRPTasks_Heading As Label
    Friend WithEvents GRPTasks_Rule As Panel
    Friend WithEvents GRPAddTasks As Panel
    Friend WithEvents PanelPlacementRadios As Panel
    Friend WithEvents GRPAddTasks_Heading As Label
    Friend WithEvents GRPAddTasks_Rule As Panel
    Friend WithEvents CBMilestonesRowToAppend As ComboBox
    Friend WithEvents WIZFINISHBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label12 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents RBUseTheseFieldsForSymbology As RadioButton
    Friend WithEvents RBUseCustomSymbology As RadioButton
    Public WithEvents CBToolboxrow As ComboBox
    Public WithEvents CBsymbologyfield As ComboBox
    Public WithEvents ToolboxRowLabel As Label
    Public WithEvents Symbologylabel As Label
    Public WithEvents CBSymbologyRowField As ComboBox
    Public WithEvents LBSymbologyRowField As Label
End Class
