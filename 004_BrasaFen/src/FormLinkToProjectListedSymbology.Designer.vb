<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLinkToProjectListedSymbology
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLinkToProjectListedSymbology))
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CHKTagSymbolTextAndNotes = New System.Windows.Forms.CheckBox()
        Me.CBFinishSymbolTextLine3 = New System.Windows.Forms.ComboBox()
        Me.CBStartSymbolTextLine1 = New System.Windows.Forms.ComboBox()
        Me.CBFinishSymbolNote = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CBStartSymbolTextLine3 = New System.Windows.Forms.ComboBox()
        Me.CBFinishSymbolTextLine1 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CBStartSymbolTextLine2 = New System.Windows.Forms.ComboBox()
        Me.CBFinishSymbolTextLine2 = New System.Windows.Forms.ComboBox()
        Me.CBStartSymbolNote = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LabelSymbolNote = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Labelsymbol2type = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PICComboRow1 = New System.Windows.Forms.PictureBox()
        Me.Labellevelstart = New System.Windows.Forms.Label()
        Me.Labellevelfinish = New System.Windows.Forms.Label()
        Me.RBoptimizesymbology2 = New System.Windows.Forms.RadioButton()
        Me.RBpicksymbology = New System.Windows.Forms.RadioButton()
        Me.CBsymbology = New System.Windows.Forms.ComboBox()
        Me.Labelsymbol1type = New System.Windows.Forms.Label()
        Me.Labelstatusfield = New System.Windows.Forms.Label()
        Me.UpdownToolbox1 = New System.Windows.Forms.NumericUpDown()
        Me.CBStatusField = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CHKSetIndivPercent = New System.Windows.Forms.CheckBox()
        Me.WIZBUTTONCANCEL = New System.Windows.Forms.Button()
        Me.WIZBUTTONOK = New System.Windows.Forms.Button()
        Me.WIZHELPBUTTON = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.GroupBox2_Heading = New System.Windows.Forms.Label()
        Me.GroupBox2_Rule = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        CType(Me.PICComboRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpdownToolbox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label12.Location = New System.Drawing.Point(382, 39)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(131, 18)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Finish text and note"
        '
        'CHKTagSymbolTextAndNotes
        '
        Me.CHKTagSymbolTextAndNotes.AutoSize = True
        Me.CHKTagSymbolTextAndNotes.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.CHKTagSymbolTextAndNotes.Location = New System.Drawing.Point(34, 176)
        Me.CHKTagSymbolTextAndNotes.Name = "CHKTagSymbolTextAndNotes"
        Me.CHKTagSymbolTextAndNotes.Size = New System.Drawing.Size(191, 22)
        Me.CHKTagSymbolTextAndNotes.TabIndex = 18
        Me.CHKTagSymbolTextAndNotes.Text = "Tag Symbol Text and Notes"
        Me.ToolTip1.SetToolTip(Me.CHKTagSymbolTextAndNotes, "Tag the symbol text and notes with their field names, so a later refresh can upda" &
        "te them.")
        Me.CHKTagSymbolTextAndNotes.UseVisualStyleBackColor = True
        '
        'CBFinishSymbolTextLine3
        '
        Me.CBFinishSymbolTextLine3.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBFinishSymbolTextLine3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBFinishSymbolTextLine3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine3.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBFinishSymbolTextLine3.Location = New System.Drawing.Point(382, 111)
        Me.CBFinishSymbolTextLine3.Name = "CBFinishSymbolTextLine3"
        Me.CBFinishSymbolTextLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBFinishSymbolTextLine3.Size = New System.Drawing.Size(199, 23)
        Me.CBFinishSymbolTextLine3.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine3, "The Microsoft Project field to print as the third line of text beside each finish" &
        " symbol.")
        '
        'CBStartSymbolTextLine1
        '
        Me.CBStartSymbolTextLine1.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolTextLine1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBStartSymbolTextLine1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine1.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBStartSymbolTextLine1.Location = New System.Drawing.Point(83, 56)
        Me.CBStartSymbolTextLine1.Name = "CBStartSymbolTextLine1"
        Me.CBStartSymbolTextLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolTextLine1.Size = New System.Drawing.Size(199, 23)
        Me.CBStartSymbolTextLine1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine1, "The Microsoft Project field to print as the first line of text beside each start " &
        "symbol.")
        '
        'CBFinishSymbolNote
        '
        Me.CBFinishSymbolNote.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBFinishSymbolNote.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBFinishSymbolNote.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolNote.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBFinishSymbolNote.Location = New System.Drawing.Point(382, 136)
        Me.CBFinishSymbolNote.Name = "CBFinishSymbolNote"
        Me.CBFinishSymbolNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBFinishSymbolNote.Size = New System.Drawing.Size(199, 23)
        Me.CBFinishSymbolNote.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolNote, "The Microsoft Project field to attach as a note on each finish symbol.")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.Label5.Location = New System.Drawing.Point(31, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 15)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Line 3"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.Label11.Location = New System.Drawing.Point(330, 93)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 15)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Line 2"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBStartSymbolTextLine3
        '
        Me.CBStartSymbolTextLine3.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolTextLine3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBStartSymbolTextLine3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine3.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBStartSymbolTextLine3.Location = New System.Drawing.Point(83, 106)
        Me.CBStartSymbolTextLine3.Name = "CBStartSymbolTextLine3"
        Me.CBStartSymbolTextLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolTextLine3.Size = New System.Drawing.Size(199, 23)
        Me.CBStartSymbolTextLine3.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine3, "The Microsoft Project field to print as the third line of text beside each start " &
        "symbol.")
        '
        'CBFinishSymbolTextLine1
        '
        Me.CBFinishSymbolTextLine1.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBFinishSymbolTextLine1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBFinishSymbolTextLine1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine1.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBFinishSymbolTextLine1.Location = New System.Drawing.Point(382, 61)
        Me.CBFinishSymbolTextLine1.Name = "CBFinishSymbolTextLine1"
        Me.CBFinishSymbolTextLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBFinishSymbolTextLine1.Size = New System.Drawing.Size(199, 23)
        Me.CBFinishSymbolTextLine1.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine1, "The Microsoft Project field to print as the first line of text beside each finish" &
        " symbol.")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.Label10.Location = New System.Drawing.Point(330, 118)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 15)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Line 3"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CBStartSymbolTextLine2
        '
        Me.CBStartSymbolTextLine2.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolTextLine2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolTextLine2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBStartSymbolTextLine2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolTextLine2.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBStartSymbolTextLine2.Location = New System.Drawing.Point(83, 81)
        Me.CBStartSymbolTextLine2.Name = "CBStartSymbolTextLine2"
        Me.CBStartSymbolTextLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolTextLine2.Size = New System.Drawing.Size(199, 23)
        Me.CBStartSymbolTextLine2.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolTextLine2, "The Microsoft Project field to print as the second line of text beside each start" &
        " symbol.")
        '
        'CBFinishSymbolTextLine2
        '
        Me.CBFinishSymbolTextLine2.BackColor = System.Drawing.SystemColors.Window
        Me.CBFinishSymbolTextLine2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBFinishSymbolTextLine2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBFinishSymbolTextLine2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBFinishSymbolTextLine2.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBFinishSymbolTextLine2.Location = New System.Drawing.Point(382, 86)
        Me.CBFinishSymbolTextLine2.Name = "CBFinishSymbolTextLine2"
        Me.CBFinishSymbolTextLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBFinishSymbolTextLine2.Size = New System.Drawing.Size(199, 23)
        Me.CBFinishSymbolTextLine2.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.CBFinishSymbolTextLine2, "The Microsoft Project field to print as the second line of text beside each finis" &
        "h symbol.")
        '
        'CBStartSymbolNote
        '
        Me.CBStartSymbolNote.BackColor = System.Drawing.SystemColors.Window
        Me.CBStartSymbolNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStartSymbolNote.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBStartSymbolNote.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStartSymbolNote.Items.AddRange(New Object() {"UniqueID", "Text1", "Text2", "Text3", "Text4", "Text5", "Text6", "Text7", "Text8", "Text9", "Text10", "Text11", "Text12", "Text13", "Text14", "Text15", "Text16", "Text17", "Text18", "Text19", "Text20", "Text21", "Text22", "Text23", "Text24", "Text25", "Text26", "Text27", "Text28", "Text29", "Text30", "WBS"})
        Me.CBStartSymbolNote.Location = New System.Drawing.Point(83, 131)
        Me.CBStartSymbolNote.Name = "CBStartSymbolNote"
        Me.CBStartSymbolNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStartSymbolNote.Size = New System.Drawing.Size(199, 23)
        Me.CBStartSymbolNote.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.CBStartSymbolNote, "The Microsoft Project field to attach as a note on each start symbol.")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.Label9.Location = New System.Drawing.Point(335, 142)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(32, 15)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Note"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.Label1.Location = New System.Drawing.Point(31, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Line 1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.Label8.Location = New System.Drawing.Point(330, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 15)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Line 1"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelSymbolNote
        '
        Me.LabelSymbolNote.AutoSize = True
        Me.LabelSymbolNote.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.LabelSymbolNote.Location = New System.Drawing.Point(36, 136)
        Me.LabelSymbolNote.Name = "LabelSymbolNote"
        Me.LabelSymbolNote.Size = New System.Drawing.Size(32, 15)
        Me.LabelSymbolNote.TabIndex = 14
        Me.LabelSymbolNote.Text = "Note"
        Me.LabelSymbolNote.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label3.Location = New System.Drawing.Point(83, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 18)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Start text and note"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 9.25!)
        Me.Label4.Location = New System.Drawing.Point(31, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Line 2"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Labelsymbol2type
        '
        Me.Labelsymbol2type.AutoSize = True
        Me.Labelsymbol2type.BackColor = System.Drawing.Color.Transparent
        Me.Labelsymbol2type.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.Labelsymbol2type.Location = New System.Drawing.Point(279, 157)
        Me.Labelsymbol2type.Name = "Labelsymbol2type"
        Me.Labelsymbol2type.Size = New System.Drawing.Size(56, 17)
        Me.Labelsymbol2type.TabIndex = 12
        Me.Labelsymbol2type.Text = "Normal"
        Me.Labelsymbol2type.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label2.Location = New System.Drawing.Point(6, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 18)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Symbology:"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(89, 156)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(54, 21)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Type:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Label13.Location = New System.Drawing.Point(93, 103)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(91, 18)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Toolbox Row:"
        '
        'PICComboRow1
        '
        Me.PICComboRow1.BackColor = System.Drawing.Color.Transparent
        Me.PICComboRow1.Location = New System.Drawing.Point(158, 125)
        Me.PICComboRow1.Name = "PICComboRow1"
        Me.PICComboRow1.Size = New System.Drawing.Size(168, 23)
        Me.PICComboRow1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PICComboRow1.TabIndex = 9
        Me.PICComboRow1.TabStop = False
        '
        'Labellevelstart
        '
        Me.Labellevelstart.AutoSize = True
        Me.Labellevelstart.BackColor = System.Drawing.Color.Transparent
        Me.Labellevelstart.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Labellevelstart.Location = New System.Drawing.Point(187, 187)
        Me.Labellevelstart.Name = "Labellevelstart"
        Me.Labellevelstart.Size = New System.Drawing.Size(13, 15)
        Me.Labellevelstart.TabIndex = 14
        Me.Labellevelstart.Text = "0"
        '
        'Labellevelfinish
        '
        Me.Labellevelfinish.AutoSize = True
        Me.Labellevelfinish.BackColor = System.Drawing.Color.Transparent
        Me.Labellevelfinish.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Labellevelfinish.Location = New System.Drawing.Point(308, 187)
        Me.Labellevelfinish.Name = "Labellevelfinish"
        Me.Labellevelfinish.Size = New System.Drawing.Size(13, 15)
        Me.Labellevelfinish.TabIndex = 15
        Me.Labellevelfinish.Text = "0"
        Me.Labellevelfinish.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'RBoptimizesymbology2
        '
        Me.RBoptimizesymbology2.AutoSize = True
        Me.RBoptimizesymbology2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBoptimizesymbology2.Location = New System.Drawing.Point(94, 51)
        Me.RBoptimizesymbology2.Name = "RBoptimizesymbology2"
        Me.RBoptimizesymbology2.Size = New System.Drawing.Size(164, 19)
        Me.RBoptimizesymbology2.TabIndex = 4
        Me.RBoptimizesymbology2.TabStop = True
        Me.RBoptimizesymbology2.Text = "Use best symbols and bars"
        Me.ToolTip1.SetToolTip(Me.RBoptimizesymbology2, "Let Milestones pick the symbols and bars that suit the dates being linked.")
        Me.RBoptimizesymbology2.UseVisualStyleBackColor = True
        '
        'RBpicksymbology
        '
        Me.RBpicksymbology.AutoSize = True
        Me.RBpicksymbology.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBpicksymbology.Location = New System.Drawing.Point(94, 75)
        Me.RBpicksymbology.Name = "RBpicksymbology"
        Me.RBpicksymbology.Size = New System.Drawing.Size(160, 19)
        Me.RBpicksymbology.TabIndex = 6
        Me.RBpicksymbology.TabStop = True
        Me.RBpicksymbology.Text = "Choose symbols and bars"
        Me.ToolTip1.SetToolTip(Me.RBpicksymbology, "Choose the symbols and bars yourself.")
        Me.RBpicksymbology.UseVisualStyleBackColor = True
        '
        'CBsymbology
        '
        Me.CBsymbology.BackColor = System.Drawing.SystemColors.Window
        Me.CBsymbology.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBsymbology.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBsymbology.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBsymbology.Items.AddRange(New Object() {"Milestone: Finish", "Milestone: Start", "Milestone: Start and Finish", "Milestones: S+F and BS+BF", "Bar: S+F", "Bar: BS+BF", "Bar: F with Slip", "Bars: S+F and BS+BF", "Bar: S+F with Status", "Bar: S+F with Slips", "Bar: BS+BF with Slips", "Bars: S+F and BS+BF with Status", "Bar: Baseline1S + Baseline1F", "Bar: Baseline2S +Baseline2F", "Bar: Baseline3S +Baseline3F", "Bar: Baseline4S +Baseline4F", "Bar: Baseline5S +Baseline5F", "Bar: Baseline6S +Baseline6F", "Bar: Baseline7S +Baseline7F", "Bar: Baseline8S +Baseline8F", "Bar: Baseline9S +Baseline9F", "Bar: Baseline10S +Baseline10F"})
        Me.CBsymbology.Location = New System.Drawing.Point(94, 19)
        Me.CBsymbology.MaxDropDownItems = 12
        Me.CBsymbology.Name = "CBsymbology"
        Me.CBsymbology.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBsymbology.Size = New System.Drawing.Size(237, 23)
        Me.CBsymbology.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CBsymbology, "The symbology to draw the linked tasks with.")
        '
        'Labelsymbol1type
        '
        Me.Labelsymbol1type.AutoSize = True
        Me.Labelsymbol1type.BackColor = System.Drawing.Color.Transparent
        Me.Labelsymbol1type.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.Labelsymbol1type.Location = New System.Drawing.Point(158, 156)
        Me.Labelsymbol1type.Name = "Labelsymbol1type"
        Me.Labelsymbol1type.Size = New System.Drawing.Size(56, 17)
        Me.Labelsymbol1type.TabIndex = 11
        Me.Labelsymbol1type.Text = "Normal"
        '
        'Labelstatusfield
        '
        Me.Labelstatusfield.AutoSize = True
        Me.Labelstatusfield.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.Labelstatusfield.Location = New System.Drawing.Point(357, 24)
        Me.Labelstatusfield.Name = "Labelstatusfield"
        Me.Labelstatusfield.Size = New System.Drawing.Size(81, 18)
        Me.Labelstatusfield.TabIndex = 2
        Me.Labelstatusfield.Text = "Status field:"
        '
        'UpdownToolbox1
        '
        Me.UpdownToolbox1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UpdownToolbox1.Location = New System.Drawing.Point(96, 125)
        Me.UpdownToolbox1.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.UpdownToolbox1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpdownToolbox1.Name = "UpdownToolbox1"
        Me.UpdownToolbox1.Size = New System.Drawing.Size(47, 21)
        Me.UpdownToolbox1.TabIndex = 8
        Me.UpdownToolbox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.UpdownToolbox1, "The toolbox row whose symbols and bar are used.")
        Me.UpdownToolbox1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CBStatusField
        '
        Me.CBStatusField.BackColor = System.Drawing.SystemColors.Window
        Me.CBStatusField.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBStatusField.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBStatusField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBStatusField.Location = New System.Drawing.Point(444, 23)
        Me.CBStatusField.Name = "CBStatusField"
        Me.CBStatusField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBStatusField.Size = New System.Drawing.Size(172, 23)
        Me.CBStatusField.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CBStatusField, "The Microsoft Project field used to decide each symbol's status.")
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(103, 187)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(52, 21)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Level:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CHKSetIndivPercent
        '
        Me.CHKSetIndivPercent.AutoSize = True
        Me.CHKSetIndivPercent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHKSetIndivPercent.Location = New System.Drawing.Point(410, 63)
        Me.CHKSetIndivPercent.Name = "CHKSetIndivPercent"
        Me.CHKSetIndivPercent.Size = New System.Drawing.Size(225, 17)
        Me.CHKSetIndivPercent.TabIndex = 5
        Me.CHKSetIndivPercent.Text = "Set Individual symbol % Complete"
        Me.ToolTip1.SetToolTip(Me.CHKSetIndivPercent, "Fill each symbol to its own percent complete rather than the task's.")
        Me.CHKSetIndivPercent.UseVisualStyleBackColor = True
        '
        'WIZBUTTONCANCEL
        '
        Me.WIZBUTTONCANCEL.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZBUTTONCANCEL.FlatAppearance.BorderSize = 0
        Me.WIZBUTTONCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZBUTTONCANCEL.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZBUTTONCANCEL.ForeColor = System.Drawing.Color.Black
        Me.WIZBUTTONCANCEL.Location = New System.Drawing.Point(293, 5)
        Me.WIZBUTTONCANCEL.Name = "WIZBUTTONCANCEL"
        Me.WIZBUTTONCANCEL.Size = New System.Drawing.Size(61, 29)
        Me.WIZBUTTONCANCEL.TabIndex = 1
        Me.WIZBUTTONCANCEL.Text = "cancel"
        Me.ToolTip1.SetToolTip(Me.WIZBUTTONCANCEL, "Close this window without keeping the changes.")
        Me.WIZBUTTONCANCEL.UseVisualStyleBackColor = False
        '
        'WIZBUTTONOK
        '
        Me.WIZBUTTONOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZBUTTONOK.FlatAppearance.BorderSize = 0
        Me.WIZBUTTONOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZBUTTONOK.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZBUTTONOK.ForeColor = System.Drawing.Color.Black
        Me.WIZBUTTONOK.Location = New System.Drawing.Point(575, 5)
        Me.WIZBUTTONOK.Name = "WIZBUTTONOK"
        Me.WIZBUTTONOK.Size = New System.Drawing.Size(60, 29)
        Me.WIZBUTTONOK.TabIndex = 2
        Me.WIZBUTTONOK.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZBUTTONOK, "Add the linked symbols to the schedule.")
        Me.WIZBUTTONOK.UseVisualStyleBackColor = False
        '
        'WIZHELPBUTTON
        '
        Me.WIZHELPBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZHELPBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZHELPBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZHELPBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZHELPBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZHELPBUTTON.Location = New System.Drawing.Point(20, 4)
        Me.WIZHELPBUTTON.Name = "WIZHELPBUTTON"
        Me.WIZHELPBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZHELPBUTTON.TabIndex = 0
        Me.WIZHELPBUTTON.Text = "help"
        Me.ToolTip1.SetToolTip(Me.WIZHELPBUTTON, "Get help for this screen.")
        Me.WIZHELPBUTTON.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CBsymbology)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Labellevelfinish)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Labellevelstart)
        Me.GroupBox1.Controls.Add(Me.PICComboRow1)
        Me.GroupBox1.Controls.Add(Me.Labelsymbol1type)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Labelsymbol2type)
        Me.GroupBox1.Controls.Add(Me.RBpicksymbology)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.RBoptimizesymbology2)
        Me.GroupBox1.Controls.Add(Me.UpdownToolbox1)
        Me.GroupBox1.Controls.Add(Me.Labelstatusfield)
        Me.GroupBox1.Controls.Add(Me.CBStatusField)
        Me.GroupBox1.Controls.Add(Me.CHKSetIndivPercent)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(641, 223)
        Me.GroupBox1.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.CHKTagSymbolTextAndNotes)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.LabelSymbolNote)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.CBStartSymbolNote)
        Me.GroupBox2.Controls.Add(Me.CBFinishSymbolTextLine3)
        Me.GroupBox2.Controls.Add(Me.CBFinishSymbolTextLine2)
        Me.GroupBox2.Controls.Add(Me.CBStartSymbolTextLine1)
        Me.GroupBox2.Controls.Add(Me.CBStartSymbolTextLine2)
        Me.GroupBox2.Controls.Add(Me.CBFinishSymbolNote)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.CBFinishSymbolTextLine1)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.CBStartSymbolTextLine3)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Heading)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Rule)
        Me.GroupBox2.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.GroupBox2.Location = New System.Drawing.Point(21, 292)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(633, 222)
        Me.GroupBox2.TabIndex = 2
        '
        'GroupBox2_Heading
        '
        Me.GroupBox2_Heading.AutoSize = True
        Me.GroupBox2_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2_Heading.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox2_Heading.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox2_Heading.Name = "GroupBox2_Heading"
        Me.GroupBox2_Heading.Size = New System.Drawing.Size(146, 18)
        Me.GroupBox2_Heading.TabIndex = 990
        Me.GroupBox2_Heading.Text = "Symbol text and notes"
        '
        'GroupBox2_Rule
        '
        Me.GroupBox2_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox2_Rule.Location = New System.Drawing.Point(4, 20)
        Me.GroupBox2_Rule.Name = "GroupBox2_Rule"
        Me.GroupBox2_Rule.Size = New System.Drawing.Size(625, 1)
        Me.GroupBox2_Rule.TabIndex = 991
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.WIZBUTTONOK)
        Me.Panel1.Controls.Add(Me.WIZHELPBUTTON)
        Me.Panel1.Controls.Add(Me.WIZBUTTONCANCEL)
        Me.Panel1.Location = New System.Drawing.Point(0, 520)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(670, 44)
        Me.Panel1.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(670, 37)
        Me.Panel2.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(9, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(289, 21)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Add tasks using standard symbology"
        '
        'FormLinkToProjectListedSymbology
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(664, 564)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLinkToProjectListedSymbology"
        Me.TopMost = True
        CType(Me.PICComboRow1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpdownToolbox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label12 As Label
    Friend WithEvents CHKTagSymbolTextAndNotes As CheckBox
    Public WithEvents CBFinishSymbolTextLine3 As ComboBox
    Public WithEvents CBStartSymbolTextLine1 As ComboBox
    Public WithEvents CBFinishSymbolNote As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label11 As Label
    Public WithEvents CBStartSymbolTextLine3 As ComboBox
    Public WithEvents CBFinishSymbolTextLine1 As ComboBox
    Friend WithEvents Label10 As Label
    Public WithEvents CBStartSymbolTextLine2 As ComboBox
    Public WithEvents CBFinishSymbolTextLine2 As ComboBox
    Public WithEvents CBStartSymbolNote As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents LabelSymbolNote As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Labelsymbol2type As Label
    Friend WithEvents Label2 As Label
    Public WithEvents Label6 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents PICComboRow1 As PictureBox
    Friend WithEvents Labellevelstart As Label
    Friend WithEvents Labellevelfinish As Label
    Friend WithEvents RBoptimizesymbology2 As RadioButton
    Friend WithEvents RBpicksymbology As RadioButton
    Public WithEvents CBsymbology As ComboBox
    Friend WithEvents Labelsymbol1type As Label
    Friend WithEvents Labelstatusfield As Label
    Friend WithEvents UpdownToolbox1 As NumericUpDown
    Public WithEvents CBStatusField As ComboBox
    Public WithEvents Label7 As Label
    Friend WithEvents CHKSetIndivPercent As CheckBox
    Friend WithEvents WIZBUTTONCANCEL As Button
    Friend WithEvents WIZBUTTONOK As Button
    Friend WithEvents WIZHELPBUTTON As Button
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents GroupBox2 As Panel
    Friend WithEvents GroupBox2_Heading As Label
    Friend WithEvents GroupBox2_Rule As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label15 As Label
End Class
