<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSMapFields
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSMapFields))
        Me.GroupBox3 = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CB_Date5 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CB_Date4 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CB_Date3 = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CB_Date2 = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CB_BaselineStart = New System.Windows.Forms.ComboBox()
        Me.CB_Date1 = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CB_BaselineFinish = New System.Windows.Forms.ComboBox()
        Me.CB_ActualFinish = New System.Windows.Forms.ComboBox()
        Me.CB_ActualStart = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox3_Heading = New System.Windows.Forms.Label()
        Me.GroupBox3_Rule = New System.Windows.Forms.Panel()
        Me.CardHeading = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CB_UniqueID = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CB_PercentComplete = New System.Windows.Forms.ComboBox()
        Me.Label_Icon = New System.Windows.Forms.Label()
        Me.CB_Icon = New System.Windows.Forms.ComboBox()
        Me.CB_OutlineLevel = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CB_Name = New System.Windows.Forms.ComboBox()
        Me.CB_StartDate = New System.Windows.Forms.ComboBox()
        Me.CB_FinishDate = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2_Heading = New System.Windows.Forms.Label()
        Me.GroupBox2_Rule = New System.Windows.Forms.Panel()
        Me.BTNCANCEL = New System.Windows.Forms.Button()
        Me.BTNOK = New System.Windows.Forms.Button()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.CB_Date5)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.CB_Date4)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.CB_Date3)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.CB_Date2)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.CB_BaselineStart)
        Me.GroupBox3.Controls.Add(Me.CB_Date1)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.CB_BaselineFinish)
        Me.GroupBox3.Controls.Add(Me.CB_ActualFinish)
        Me.GroupBox3.Controls.Add(Me.CB_ActualStart)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.GroupBox3_Heading)
        Me.GroupBox3.Controls.Add(Me.GroupBox3_Rule)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.GroupBox3.Location = New System.Drawing.Point(314, 84)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(514, 262)
        Me.GroupBox3.TabIndex = 5
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(282, 160)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(40, 15)
        Me.Label21.TabIndex = 16
        Me.Label21.Text = "Date 5"
        '
        'CB_Date5
        '
        Me.CB_Date5.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Date5.FormattingEnabled = True
        Me.CB_Date5.Location = New System.Drawing.Point(338, 157)
        Me.CB_Date5.Name = "CB_Date5"
        Me.CB_Date5.Size = New System.Drawing.Size(143, 23)
        Me.CB_Date5.TabIndex = 17
        Me.CB_Date5.Text = "none"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(282, 131)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 15)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Date 4"
        '
        'CB_Date4
        '
        Me.CB_Date4.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Date4.FormattingEnabled = True
        Me.CB_Date4.Location = New System.Drawing.Point(338, 128)
        Me.CB_Date4.Name = "CB_Date4"
        Me.CB_Date4.Size = New System.Drawing.Size(143, 23)
        Me.CB_Date4.TabIndex = 15
        Me.CB_Date4.Text = "none"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(282, 102)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 15)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Date 3"
        '
        'CB_Date3
        '
        Me.CB_Date3.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Date3.FormattingEnabled = True
        Me.CB_Date3.Location = New System.Drawing.Point(338, 99)
        Me.CB_Date3.Name = "CB_Date3"
        Me.CB_Date3.Size = New System.Drawing.Size(143, 23)
        Me.CB_Date3.TabIndex = 13
        Me.CB_Date3.Text = "none"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(282, 73)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 15)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "Date 2"
        '
        'CB_Date2
        '
        Me.CB_Date2.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Date2.FormattingEnabled = True
        Me.CB_Date2.Location = New System.Drawing.Point(338, 70)
        Me.CB_Date2.Name = "CB_Date2"
        Me.CB_Date2.Size = New System.Drawing.Size(143, 23)
        Me.CB_Date2.TabIndex = 11
        Me.CB_Date2.Text = "none"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(282, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 15)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "Date 1"
        '
        'CB_BaselineStart
        '
        Me.CB_BaselineStart.BackColor = System.Drawing.SystemColors.Window
        Me.CB_BaselineStart.FormattingEnabled = True
        Me.CB_BaselineStart.Location = New System.Drawing.Point(110, 42)
        Me.CB_BaselineStart.Name = "CB_BaselineStart"
        Me.CB_BaselineStart.Size = New System.Drawing.Size(143, 23)
        Me.CB_BaselineStart.TabIndex = 1
        Me.CB_BaselineStart.Text = "none"
        '
        'CB_Date1
        '
        Me.CB_Date1.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Date1.FormattingEnabled = True
        Me.CB_Date1.Location = New System.Drawing.Point(338, 42)
        Me.CB_Date1.Name = "CB_Date1"
        Me.CB_Date1.Size = New System.Drawing.Size(143, 23)
        Me.CB_Date1.TabIndex = 9
        Me.CB_Date1.Text = "none"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(9, 46)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 15)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Baseline start"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 133)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(73, 15)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "Actual finish"
        '
        'CB_BaselineFinish
        '
        Me.CB_BaselineFinish.BackColor = System.Drawing.SystemColors.Window
        Me.CB_BaselineFinish.FormattingEnabled = True
        Me.CB_BaselineFinish.Location = New System.Drawing.Point(110, 72)
        Me.CB_BaselineFinish.Name = "CB_BaselineFinish"
        Me.CB_BaselineFinish.Size = New System.Drawing.Size(143, 23)
        Me.CB_BaselineFinish.TabIndex = 3
        Me.CB_BaselineFinish.Text = "none"
        '
        'CB_ActualFinish
        '
        Me.CB_ActualFinish.BackColor = System.Drawing.SystemColors.Window
        Me.CB_ActualFinish.FormattingEnabled = True
        Me.CB_ActualFinish.Location = New System.Drawing.Point(110, 130)
        Me.CB_ActualFinish.Name = "CB_ActualFinish"
        Me.CB_ActualFinish.Size = New System.Drawing.Size(143, 23)
        Me.CB_ActualFinish.TabIndex = 7
        Me.CB_ActualFinish.Text = "none"
        '
        'CB_ActualStart
        '
        Me.CB_ActualStart.BackColor = System.Drawing.SystemColors.Window
        Me.CB_ActualStart.FormattingEnabled = True
        Me.CB_ActualStart.Location = New System.Drawing.Point(110, 101)
        Me.CB_ActualStart.Name = "CB_ActualStart"
        Me.CB_ActualStart.Size = New System.Drawing.Size(143, 23)
        Me.CB_ActualStart.TabIndex = 5
        Me.CB_ActualStart.Text = "none"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(18, 104)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(67, 15)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Actual start"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 75)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(82, 15)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Baseline finish"
        '
        'GroupBox3_Heading
        '
        Me.GroupBox3_Heading.AutoSize = True
        Me.GroupBox3_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3_Heading.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox3_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox3_Heading.Location = New System.Drawing.Point(4, 7)
        Me.GroupBox3_Heading.Name = "GroupBox3_Heading"
        Me.GroupBox3_Heading.Size = New System.Drawing.Size(101, 15)
        Me.GroupBox3_Heading.TabIndex = 990
        Me.GroupBox3_Heading.Text = "Other date fields"
        '
        'GroupBox3_Rule
        '
        Me.GroupBox3_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox3_Rule.Location = New System.Drawing.Point(4, 35)
        Me.GroupBox3_Rule.Name = "GroupBox3_Rule"
        Me.GroupBox3_Rule.Size = New System.Drawing.Size(426, 1)
        Me.GroupBox3_Rule.TabIndex = 991
        '
        'CardHeading
        '
        Me.CardHeading.AutoSize = True
        Me.CardHeading.Font = New System.Drawing.Font("Segoe UI", 13.0!, System.Drawing.FontStyle.Bold)
        Me.CardHeading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.CardHeading.Location = New System.Drawing.Point(19, 20)
        Me.CardHeading.Name = "CardHeading"
        Me.CardHeading.Size = New System.Drawing.Size(267, 25)
        Me.CardHeading.TabIndex = 990
        Me.CardHeading.Text = "Map the spreadsheet columns"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.CB_UniqueID)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.CB_PercentComplete)
        Me.GroupBox2.Controls.Add(Me.Label_Icon)
        Me.GroupBox2.Controls.Add(Me.CB_Icon)
        Me.GroupBox2.Controls.Add(Me.CB_OutlineLevel)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.CB_Name)
        Me.GroupBox2.Controls.Add(Me.CB_StartDate)
        Me.GroupBox2.Controls.Add(Me.CB_FinishDate)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Heading)
        Me.GroupBox2.Controls.Add(Me.GroupBox2_Rule)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.GroupBox2.Location = New System.Drawing.Point(23, 84)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(271, 262)
        Me.GroupBox2.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 194)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 15)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "% Complete"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label5.Location = New System.Drawing.Point(4, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 15)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Outline level"
        '
        'CB_UniqueID
        '
        Me.CB_UniqueID.BackColor = System.Drawing.SystemColors.Window
        Me.CB_UniqueID.FormattingEnabled = True
        Me.CB_UniqueID.Location = New System.Drawing.Point(102, 41)
        Me.CB_UniqueID.Name = "CB_UniqueID"
        Me.CB_UniqueID.Size = New System.Drawing.Size(143, 23)
        Me.CB_UniqueID.TabIndex = 1
        Me.CB_UniqueID.Text = "none"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label22.Location = New System.Drawing.Point(18, 44)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(59, 15)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Unique ID"
        '
        'CB_PercentComplete
        '
        Me.CB_PercentComplete.BackColor = System.Drawing.SystemColors.Window
        Me.CB_PercentComplete.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_PercentComplete.FormattingEnabled = True
        Me.CB_PercentComplete.Location = New System.Drawing.Point(102, 191)
        Me.CB_PercentComplete.Name = "CB_PercentComplete"
        Me.CB_PercentComplete.Size = New System.Drawing.Size(143, 23)
        Me.CB_PercentComplete.TabIndex = 17
        Me.CB_PercentComplete.Text = "none"
        '
        'Label_Icon
        '
        Me.Label_Icon.AutoSize = True
        Me.Label_Icon.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Icon.Location = New System.Drawing.Point(48, 223)
        Me.Label_Icon.Name = "Label_Icon"
        Me.Label_Icon.Size = New System.Drawing.Size(29, 15)
        Me.Label_Icon.TabIndex = 18
        Me.Label_Icon.Text = "Icon"
        '
        'CB_Icon
        '
        Me.CB_Icon.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Icon.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_Icon.FormattingEnabled = True
        Me.CB_Icon.Location = New System.Drawing.Point(102, 220)
        Me.CB_Icon.Name = "CB_Icon"
        Me.CB_Icon.Size = New System.Drawing.Size(143, 23)
        Me.CB_Icon.TabIndex = 19
        Me.CB_Icon.Text = "none"
        '
        'CB_OutlineLevel
        '
        Me.CB_OutlineLevel.BackColor = System.Drawing.SystemColors.Window
        Me.CB_OutlineLevel.FormattingEnabled = True
        Me.CB_OutlineLevel.Location = New System.Drawing.Point(102, 70)
        Me.CB_OutlineLevel.Name = "CB_OutlineLevel"
        Me.CB_OutlineLevel.Size = New System.Drawing.Size(143, 23)
        Me.CB_OutlineLevel.TabIndex = 3
        Me.CB_OutlineLevel.Text = "none"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label7.Location = New System.Drawing.Point(14, 160)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 15)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Task name"
        '
        'CB_Name
        '
        Me.CB_Name.BackColor = System.Drawing.SystemColors.Window
        Me.CB_Name.FormattingEnabled = True
        Me.CB_Name.Location = New System.Drawing.Point(102, 157)
        Me.CB_Name.Name = "CB_Name"
        Me.CB_Name.Size = New System.Drawing.Size(143, 23)
        Me.CB_Name.TabIndex = 9
        Me.CB_Name.Text = "none"
        '
        'CB_StartDate
        '
        Me.CB_StartDate.BackColor = System.Drawing.SystemColors.Window
        Me.CB_StartDate.FormattingEnabled = True
        Me.CB_StartDate.Location = New System.Drawing.Point(102, 99)
        Me.CB_StartDate.Name = "CB_StartDate"
        Me.CB_StartDate.Size = New System.Drawing.Size(143, 23)
        Me.CB_StartDate.TabIndex = 5
        Me.CB_StartDate.Text = "none"
        '
        'CB_FinishDate
        '
        Me.CB_FinishDate.BackColor = System.Drawing.SystemColors.Window
        Me.CB_FinishDate.FormattingEnabled = True
        Me.CB_FinishDate.Location = New System.Drawing.Point(102, 128)
        Me.CB_FinishDate.Name = "CB_FinishDate"
        Me.CB_FinishDate.Size = New System.Drawing.Size(143, 23)
        Me.CB_FinishDate.TabIndex = 7
        Me.CB_FinishDate.Text = "none"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label2.Location = New System.Drawing.Point(21, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Task start"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label6.Location = New System.Drawing.Point(13, 131)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 15)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Task Finish"
        '
        'GroupBox2_Heading
        '
        Me.GroupBox2_Heading.AutoSize = True
        Me.GroupBox2_Heading.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2_Heading.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2_Heading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox2_Heading.Location = New System.Drawing.Point(4, 7)
        Me.GroupBox2_Heading.Name = "GroupBox2_Heading"
        Me.GroupBox2_Heading.Size = New System.Drawing.Size(91, 15)
        Me.GroupBox2_Heading.TabIndex = 990
        Me.GroupBox2_Heading.Text = "Required fields"
        '
        'GroupBox2_Rule
        '
        Me.GroupBox2_Rule.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox2_Rule.Location = New System.Drawing.Point(4, 35)
        Me.GroupBox2_Rule.Name = "GroupBox2_Rule"
        Me.GroupBox2_Rule.Size = New System.Drawing.Size(206, 1)
        Me.GroupBox2_Rule.TabIndex = 991
        '
        'BTNCANCEL
        '
        Me.BTNCANCEL.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTNCANCEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.BTNCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNCANCEL.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNCANCEL.ForeColor = System.Drawing.Color.Black
        Me.BTNCANCEL.Location = New System.Drawing.Point(462, 363)
        Me.BTNCANCEL.Name = "BTNCANCEL"
        Me.BTNCANCEL.Size = New System.Drawing.Size(88, 29)
        Me.BTNCANCEL.TabIndex = 6
        Me.BTNCANCEL.Text = "cancel"
        Me.BTNCANCEL.UseVisualStyleBackColor = False
        '
        'BTNOK
        '
        Me.BTNOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTNOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.BTNOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNOK.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNOK.ForeColor = System.Drawing.Color.Black
        Me.BTNOK.Location = New System.Drawing.Point(303, 363)
        Me.BTNOK.Name = "BTNOK"
        Me.BTNOK.Size = New System.Drawing.Size(88, 29)
        Me.BTNOK.TabIndex = 7
        Me.BTNOK.Text = "ok"
        Me.BTNOK.UseVisualStyleBackColor = False
        '
        'FormXLSMapFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(852, 420)
        Me.Controls.Add(Me.BTNOK)
        Me.Controls.Add(Me.CardHeading)
        Me.Controls.Add(Me.BTNCANCEL)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormXLSMapFields"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Map fields"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox3 As Panel
    Friend WithEvents Label_Icon As Label
    Friend WithEvents CB_Icon As ComboBox
    Friend WithEvents CardHeading As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents CB_Date5 As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents CB_Date4 As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents CB_Date3 As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents CB_Date2 As ComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents CB_BaselineStart As ComboBox
    Friend WithEvents CB_Date1 As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents CB_BaselineFinish As ComboBox
    Friend WithEvents CB_ActualFinish As ComboBox
    Friend WithEvents CB_ActualStart As ComboBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents GroupBox3_Heading As Label
    Friend WithEvents GroupBox3_Rule As Panel
    Friend WithEvents GroupBox2 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents CB_UniqueID As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents CB_PercentComplete As ComboBox
    Friend WithEvents CB_OutlineLevel As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents CB_Name As ComboBox
    Friend WithEvents CB_StartDate As ComboBox
    Friend WithEvents CB_FinishDate As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents GroupBox2_Heading As Label
    Friend WithEvents GroupBox2_Rule As Panel
    Friend WithEvents BTNCANCEL As Button
    Friend WithEvents BTNOK As Button
End Class
