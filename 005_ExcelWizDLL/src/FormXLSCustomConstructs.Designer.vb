<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSCustomConstructs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSCustomConstructs))
        Me.WIZOKBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.CBPercentCompleteField = New System.Windows.Forms.ComboBox()
        Me.LabelPercentComplete = New System.Windows.Forms.Label()
        Me.BTNBar6 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.BTNBar5 = New System.Windows.Forms.Button()
        Me.BTNBar4 = New System.Windows.Forms.Button()
        Me.BTNBar3 = New System.Windows.Forms.Button()
        Me.BTNBar2 = New System.Windows.Forms.Button()
        Me.BTNBar1 = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Symbol6Type = New System.Windows.Forms.Label()
        Me.Symbol6TypeLabel = New System.Windows.Forms.Label()
        Me.Symbol6Note = New System.Windows.Forms.Label()
        Me.Symbol6NoteLabel = New System.Windows.Forms.Label()
        Me.Symbol6Text2 = New System.Windows.Forms.Label()
        Me.Symbol6VerticalLevelLabel = New System.Windows.Forms.Label()
        Me.Symbol6Text3 = New System.Windows.Forms.Label()
        Me.Symbol6TextLabel = New System.Windows.Forms.Label()
        Me.Symbol6Text1 = New System.Windows.Forms.Label()
        Me.Symbol6DateLabel = New System.Windows.Forms.Label()
        Me.DateField6 = New System.Windows.Forms.Label()
        Me.Symbol6Level = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Symbol5Type = New System.Windows.Forms.Label()
        Me.Symbol5TypeLabel = New System.Windows.Forms.Label()
        Me.Symbol5Note = New System.Windows.Forms.Label()
        Me.Symbol5NoteLabel = New System.Windows.Forms.Label()
        Me.Symbol5Text2 = New System.Windows.Forms.Label()
        Me.Symbol5VerticalLevelLabel = New System.Windows.Forms.Label()
        Me.Symbol5Text3 = New System.Windows.Forms.Label()
        Me.Symbol5TextLabel = New System.Windows.Forms.Label()
        Me.Symbol5Text1 = New System.Windows.Forms.Label()
        Me.Symbol5DateLabel = New System.Windows.Forms.Label()
        Me.DateField5 = New System.Windows.Forms.Label()
        Me.Symbol5Level = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Symbol7Type = New System.Windows.Forms.Label()
        Me.Symbol7TypeLabel = New System.Windows.Forms.Label()
        Me.Symbol7Note = New System.Windows.Forms.Label()
        Me.Symbol7NoteLabel = New System.Windows.Forms.Label()
        Me.Symbol7Text2 = New System.Windows.Forms.Label()
        Me.Symbol7TextLabel = New System.Windows.Forms.Label()
        Me.Symbol7Text3 = New System.Windows.Forms.Label()
        Me.Symbol7VerticalLevelLabel = New System.Windows.Forms.Label()
        Me.Symbol7Text1 = New System.Windows.Forms.Label()
        Me.Symbol7DateLabel = New System.Windows.Forms.Label()
        Me.DateField7 = New System.Windows.Forms.Label()
        Me.Symbol7Level = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Symbol4Type = New System.Windows.Forms.Label()
        Me.Symbol4TypeLabel = New System.Windows.Forms.Label()
        Me.Symbol4Note = New System.Windows.Forms.Label()
        Me.Symbol4NoteLabel = New System.Windows.Forms.Label()
        Me.Symbol4Text2 = New System.Windows.Forms.Label()
        Me.Symbol4VerticalLevelLabel = New System.Windows.Forms.Label()
        Me.Symbol4Text3 = New System.Windows.Forms.Label()
        Me.Symbol4TextLabel = New System.Windows.Forms.Label()
        Me.Symbol4Text1 = New System.Windows.Forms.Label()
        Me.Symbol4DateLabel = New System.Windows.Forms.Label()
        Me.DateField4 = New System.Windows.Forms.Label()
        Me.Symbol4Level = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Symbol3Type = New System.Windows.Forms.Label()
        Me.Symbol3TypeLabel = New System.Windows.Forms.Label()
        Me.Symbol3Note = New System.Windows.Forms.Label()
        Me.Symbol3NoteLabel = New System.Windows.Forms.Label()
        Me.Symbol3Text2 = New System.Windows.Forms.Label()
        Me.Symbol3VerticalLevelLabel = New System.Windows.Forms.Label()
        Me.Symbol3Text3 = New System.Windows.Forms.Label()
        Me.Symbol3TextLabel = New System.Windows.Forms.Label()
        Me.Symbol3Text1 = New System.Windows.Forms.Label()
        Me.Symbol3DateLabel = New System.Windows.Forms.Label()
        Me.DateField3 = New System.Windows.Forms.Label()
        Me.Symbol3Level = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Symbol2Type = New System.Windows.Forms.Label()
        Me.Symbol2TypeLabel = New System.Windows.Forms.Label()
        Me.Symbol2Note = New System.Windows.Forms.Label()
        Me.Symbol2NoteLabel = New System.Windows.Forms.Label()
        Me.Symbol2Text2 = New System.Windows.Forms.Label()
        Me.Symbol2VerticalLevelLabel = New System.Windows.Forms.Label()
        Me.Symbol2Text3 = New System.Windows.Forms.Label()
        Me.Symbol2Text1 = New System.Windows.Forms.Label()
        Me.Symbol2TextLabel = New System.Windows.Forms.Label()
        Me.Symbol2DateLabel = New System.Windows.Forms.Label()
        Me.Symbol2Level = New System.Windows.Forms.Label()
        Me.DateField2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Symbol1Type = New System.Windows.Forms.Label()
        Me.Symbol1Note = New System.Windows.Forms.Label()
        Me.Symbol1TypeLabel = New System.Windows.Forms.Label()
        Me.Symbol1NoteLabel = New System.Windows.Forms.Label()
        Me.Symbol1Text2 = New System.Windows.Forms.Label()
        Me.Symbol1Text3 = New System.Windows.Forms.Label()
        Me.Symbol1Text1 = New System.Windows.Forms.Label()
        Me.Symbol1TextLabel = New System.Windows.Forms.Label()
        Me.Symbol1Level = New System.Windows.Forms.Label()
        Me.DateField1 = New System.Windows.Forms.Label()
        Me.Symbol1DateLabel = New System.Windows.Forms.Label()
        Me.Symbol1VerticalLevelLabel = New System.Windows.Forms.Label()
        Me.BTNSymbol7 = New System.Windows.Forms.Button()
        Me.BTNSymbol6 = New System.Windows.Forms.Button()
        Me.BTNSymbol5 = New System.Windows.Forms.Button()
        Me.BTNSymbol2 = New System.Windows.Forms.Button()
        Me.BTNSymbol4 = New System.Windows.Forms.Button()
        Me.BTNSymbol3 = New System.Windows.Forms.Button()
        Me.BTNSymbol1 = New System.Windows.Forms.Button()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'WIZOKBUTTON
        '
        Me.WIZOKBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZOKBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZOKBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZOKBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZOKBUTTON.Location = New System.Drawing.Point(882, 1)
        Me.WIZOKBUTTON.Name = "WIZOKBUTTON"
        Me.WIZOKBUTTON.FlatStyle = FlatStyle.Flat
        Me.WIZOKBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZOKBUTTON.TabIndex = 1
        Me.WIZOKBUTTON.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZOKBUTTON, "Keep these symbol definitions and go back.")
        Me.WIZOKBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(8, 1)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.FlatStyle = FlatStyle.Flat
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 0
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CBPercentCompleteField)
        Me.GroupBox1.Controls.Add(Me.LabelPercentComplete)
        Me.GroupBox1.Controls.Add(Me.BTNBar6)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.BTNBar5)
        Me.GroupBox1.Controls.Add(Me.BTNBar4)
        Me.GroupBox1.Controls.Add(Me.BTNBar3)
        Me.GroupBox1.Controls.Add(Me.BTNBar2)
        Me.GroupBox1.Controls.Add(Me.BTNBar1)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Panel7)
        Me.GroupBox1.Controls.Add(Me.Panel6)
        Me.GroupBox1.Controls.Add(Me.Panel5)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.BTNSymbol7)
        Me.GroupBox1.Controls.Add(Me.BTNSymbol6)
        Me.GroupBox1.Controls.Add(Me.BTNSymbol5)
        Me.GroupBox1.Controls.Add(Me.BTNSymbol2)
        Me.GroupBox1.Controls.Add(Me.BTNSymbol4)
        Me.GroupBox1.Controls.Add(Me.BTNSymbol3)
        Me.GroupBox1.Controls.Add(Me.BTNSymbol1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(956, 395)
        Me.GroupBox1.TabIndex = 1
        '
        'CBPercentCompleteField
        '
        Me.CBPercentCompleteField.BackColor = System.Drawing.SystemColors.Window
        Me.CBPercentCompleteField.FormattingEnabled = True
        Me.CBPercentCompleteField.Items.AddRange(New Object() {"% Complete", "% Work Complete", "Number 1", "Number 10", "Number 11", "Number 12", "Number 13", "Number 14", "Number 15", "Number 16", "Number 17", "Number 18", "Number 19", "Number 2", "Number 20", "Number 3", "Number 4", "Number 5", "Number 6", "Number 7", "Number 8", "Number 9", "Physical % Complete"})
        Me.CBPercentCompleteField.Location = New System.Drawing.Point(757, 26)
        Me.CBPercentCompleteField.Name = "CBPercentCompleteField"
        Me.CBPercentCompleteField.Size = New System.Drawing.Size(140, 21)
        Me.CBPercentCompleteField.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.CBPercentCompleteField, "The column holding percent complete, used to fill the bars defined here.")
        '
        'LabelPercentComplete
        '
        Me.LabelPercentComplete.AutoSize = True
        Me.LabelPercentComplete.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.LabelPercentComplete.Location = New System.Drawing.Point(585, 26)
        Me.LabelPercentComplete.Name = "LabelPercentComplete"
        Me.LabelPercentComplete.Size = New System.Drawing.Size(153, 18)
        Me.LabelPercentComplete.TabIndex = 1
        Me.LabelPercentComplete.Text = "Percent complete field:"
        '
        'BTNBar6
        '
        Me.BTNBar6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNBar6.FlatAppearance.BorderSize = 0
        Me.BTNBar6.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlDark
        Me.BTNBar6.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLight
        Me.BTNBar6.ForeColor = System.Drawing.Color.Black
        Me.BTNBar6.Location = New System.Drawing.Point(772, 77)
        Me.BTNBar6.Name = "BTNBar6"
        Me.BTNBar6.Size = New System.Drawing.Size(96, 23)
        Me.BTNBar6.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.BTNBar6, "The bar drawn from the sixth symbol to the seventh.")
        Me.BTNBar6.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(743, 55)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(14, 16)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "6"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(202, 55)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(14, 16)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "2"
        '
        'BTNBar5
        '
        Me.BTNBar5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNBar5.FlatAppearance.BorderSize = 0
        Me.BTNBar5.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlDark
        Me.BTNBar5.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLight
        Me.BTNBar5.ForeColor = System.Drawing.Color.Black
        Me.BTNBar5.Location = New System.Drawing.Point(635, 77)
        Me.BTNBar5.Name = "BTNBar5"
        Me.BTNBar5.Size = New System.Drawing.Size(96, 23)
        Me.BTNBar5.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.BTNBar5, "The bar drawn from the fifth symbol to the sixth.")
        Me.BTNBar5.UseVisualStyleBackColor = True
        '
        'BTNBar4
        '
        Me.BTNBar4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNBar4.FlatAppearance.BorderSize = 0
        Me.BTNBar4.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlDark
        Me.BTNBar4.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLight
        Me.BTNBar4.ForeColor = System.Drawing.Color.Black
        Me.BTNBar4.Location = New System.Drawing.Point(501, 77)
        Me.BTNBar4.Name = "BTNBar4"
        Me.BTNBar4.Size = New System.Drawing.Size(96, 23)
        Me.BTNBar4.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.BTNBar4, "The bar drawn from the fourth symbol to the fifth.")
        Me.BTNBar4.UseVisualStyleBackColor = True
        '
        'BTNBar3
        '
        Me.BTNBar3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNBar3.FlatAppearance.BorderSize = 0
        Me.BTNBar3.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlDark
        Me.BTNBar3.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLight
        Me.BTNBar3.ForeColor = System.Drawing.Color.Black
        Me.BTNBar3.Location = New System.Drawing.Point(366, 77)
        Me.BTNBar3.Name = "BTNBar3"
        Me.BTNBar3.Size = New System.Drawing.Size(96, 23)
        Me.BTNBar3.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.BTNBar3, "The bar drawn from the third symbol to the fourth.")
        Me.BTNBar3.UseVisualStyleBackColor = True
        '
        'BTNBar2
        '
        Me.BTNBar2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNBar2.FlatAppearance.BorderSize = 0
        Me.BTNBar2.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlDark
        Me.BTNBar2.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLight
        Me.BTNBar2.ForeColor = System.Drawing.Color.Black
        Me.BTNBar2.Location = New System.Drawing.Point(228, 77)
        Me.BTNBar2.Name = "BTNBar2"
        Me.BTNBar2.Size = New System.Drawing.Size(96, 23)
        Me.BTNBar2.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.BTNBar2, "The bar drawn from the second symbol to the third.")
        Me.BTNBar2.UseVisualStyleBackColor = True
        '
        'BTNBar1
        '
        Me.BTNBar1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BTNBar1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNBar1.FlatAppearance.BorderSize = 0
        Me.BTNBar1.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlDark
        Me.BTNBar1.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLight
        Me.BTNBar1.ForeColor = System.Drawing.Color.Black
        Me.BTNBar1.Location = New System.Drawing.Point(90, 77)
        Me.BTNBar1.Name = "BTNBar1"
        Me.BTNBar1.Size = New System.Drawing.Size(96, 23)
        Me.BTNBar1.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BTNBar1, "The bar drawn from the first symbol to the second.")
        Me.BTNBar1.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(123, 65)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(10, 16)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = " "
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(880, 55)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(14, 16)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "7"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(608, 55)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(14, 16)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "5"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(474, 55)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(14, 16)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "4"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(336, 55)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(14, 16)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "3"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(64, 55)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(14, 16)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "1"
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel7.Controls.Add(Me.Symbol6Type)
        Me.Panel7.Controls.Add(Me.Symbol6TypeLabel)
        Me.Panel7.Controls.Add(Me.Symbol6Note)
        Me.Panel7.Controls.Add(Me.Symbol6NoteLabel)
        Me.Panel7.Controls.Add(Me.Symbol6Text2)
        Me.Panel7.Controls.Add(Me.Symbol6VerticalLevelLabel)
        Me.Panel7.Controls.Add(Me.Symbol6Text3)
        Me.Panel7.Controls.Add(Me.Symbol6TextLabel)
        Me.Panel7.Controls.Add(Me.Symbol6Text1)
        Me.Panel7.Controls.Add(Me.Symbol6DateLabel)
        Me.Panel7.Controls.Add(Me.DateField6)
        Me.Panel7.Controls.Add(Me.Symbol6Level)
        Me.Panel7.Location = New System.Drawing.Point(687, 106)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(127, 269)
        Me.Panel7.TabIndex = 29
        '
        'Symbol6Type
        '
        Me.Symbol6Type.AutoSize = True
        Me.Symbol6Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol6Type.Location = New System.Drawing.Point(4, 238)
        Me.Symbol6Type.Name = "Symbol6Type"
        Me.Symbol6Type.Size = New System.Drawing.Size(45, 15)
        Me.Symbol6Type.TabIndex = 11
        Me.Symbol6Type.Text = "normal"
        '
        'Symbol6TypeLabel
        '
        Me.Symbol6TypeLabel.AutoSize = True
        Me.Symbol6TypeLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol6TypeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol6TypeLabel.Location = New System.Drawing.Point(4, 223)
        Me.Symbol6TypeLabel.Name = "Symbol6TypeLabel"
        Me.Symbol6TypeLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol6TypeLabel.TabIndex = 10
        Me.Symbol6TypeLabel.Text = "Symbol type:"
        '
        'Symbol6Note
        '
        Me.Symbol6Note.AutoSize = True
        Me.Symbol6Note.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol6Note.Location = New System.Drawing.Point(6, 193)
        Me.Symbol6Note.Name = "Symbol6Note"
        Me.Symbol6Note.Size = New System.Drawing.Size(34, 15)
        Me.Symbol6Note.TabIndex = 9
        Me.Symbol6Note.Text = "none"
        '
        'Symbol6NoteLabel
        '
        Me.Symbol6NoteLabel.AutoSize = True
        Me.Symbol6NoteLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol6NoteLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol6NoteLabel.Location = New System.Drawing.Point(3, 176)
        Me.Symbol6NoteLabel.Name = "Symbol6NoteLabel"
        Me.Symbol6NoteLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol6NoteLabel.TabIndex = 8
        Me.Symbol6NoteLabel.Text = "Symbol Note:"
        '
        'Symbol6Text2
        '
        Me.Symbol6Text2.AutoSize = True
        Me.Symbol6Text2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol6Text2.Location = New System.Drawing.Point(6, 134)
        Me.Symbol6Text2.Name = "Symbol6Text2"
        Me.Symbol6Text2.Size = New System.Drawing.Size(34, 15)
        Me.Symbol6Text2.TabIndex = 6
        Me.Symbol6Text2.Text = "none"
        '
        'Symbol6VerticalLevelLabel
        '
        Me.Symbol6VerticalLevelLabel.AutoSize = True
        Me.Symbol6VerticalLevelLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol6VerticalLevelLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol6VerticalLevelLabel.Location = New System.Drawing.Point(4, 55)
        Me.Symbol6VerticalLevelLabel.Name = "Symbol6VerticalLevelLabel"
        Me.Symbol6VerticalLevelLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol6VerticalLevelLabel.TabIndex = 2
        Me.Symbol6VerticalLevelLabel.Text = "Vertical level:"
        '
        'Symbol6Text3
        '
        Me.Symbol6Text3.AutoSize = True
        Me.Symbol6Text3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol6Text3.Location = New System.Drawing.Point(6, 151)
        Me.Symbol6Text3.Name = "Symbol6Text3"
        Me.Symbol6Text3.Size = New System.Drawing.Size(34, 15)
        Me.Symbol6Text3.TabIndex = 7
        Me.Symbol6Text3.Text = "none"
        '
        'Symbol6TextLabel
        '
        Me.Symbol6TextLabel.AutoSize = True
        Me.Symbol6TextLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol6TextLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol6TextLabel.Location = New System.Drawing.Point(4, 101)
        Me.Symbol6TextLabel.Name = "Symbol6TextLabel"
        Me.Symbol6TextLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol6TextLabel.TabIndex = 4
        Me.Symbol6TextLabel.Text = "Symbol Text:"
        '
        'Symbol6Text1
        '
        Me.Symbol6Text1.AutoSize = True
        Me.Symbol6Text1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol6Text1.Location = New System.Drawing.Point(6, 117)
        Me.Symbol6Text1.Name = "Symbol6Text1"
        Me.Symbol6Text1.Size = New System.Drawing.Size(34, 15)
        Me.Symbol6Text1.TabIndex = 5
        Me.Symbol6Text1.Text = "none"
        '
        'Symbol6DateLabel
        '
        Me.Symbol6DateLabel.AutoSize = True
        Me.Symbol6DateLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol6DateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol6DateLabel.Location = New System.Drawing.Point(4, 6)
        Me.Symbol6DateLabel.Name = "Symbol6DateLabel"
        Me.Symbol6DateLabel.Size = New System.Drawing.Size(75, 15)
        Me.Symbol6DateLabel.TabIndex = 0
        Me.Symbol6DateLabel.Text = "Date field 6:"
        '
        'DateField6
        '
        Me.DateField6.AutoSize = True
        Me.DateField6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DateField6.Location = New System.Drawing.Point(4, 24)
        Me.DateField6.Name = "DateField6"
        Me.DateField6.Size = New System.Drawing.Size(34, 15)
        Me.DateField6.TabIndex = 1
        Me.DateField6.Text = "none"
        Me.DateField6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Symbol6Level
        '
        Me.Symbol6Level.AutoSize = True
        Me.Symbol6Level.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol6Level.Location = New System.Drawing.Point(4, 74)
        Me.Symbol6Level.Name = "Symbol6Level"
        Me.Symbol6Level.Size = New System.Drawing.Size(72, 15)
        Me.Symbol6Level.TabIndex = 3
        Me.Symbol6Level.Text = "Default level"
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.Symbol5Type)
        Me.Panel6.Controls.Add(Me.Symbol5TypeLabel)
        Me.Panel6.Controls.Add(Me.Symbol5Note)
        Me.Panel6.Controls.Add(Me.Symbol5NoteLabel)
        Me.Panel6.Controls.Add(Me.Symbol5Text2)
        Me.Panel6.Controls.Add(Me.Symbol5VerticalLevelLabel)
        Me.Panel6.Controls.Add(Me.Symbol5Text3)
        Me.Panel6.Controls.Add(Me.Symbol5TextLabel)
        Me.Panel6.Controls.Add(Me.Symbol5Text1)
        Me.Panel6.Controls.Add(Me.Symbol5DateLabel)
        Me.Panel6.Controls.Add(Me.DateField5)
        Me.Panel6.Controls.Add(Me.Symbol5Level)
        Me.Panel6.Location = New System.Drawing.Point(552, 106)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(127, 269)
        Me.Panel6.TabIndex = 28
        '
        'Symbol5Type
        '
        Me.Symbol5Type.AutoSize = True
        Me.Symbol5Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol5Type.Location = New System.Drawing.Point(6, 238)
        Me.Symbol5Type.Name = "Symbol5Type"
        Me.Symbol5Type.Size = New System.Drawing.Size(45, 15)
        Me.Symbol5Type.TabIndex = 11
        Me.Symbol5Type.Text = "normal"
        '
        'Symbol5TypeLabel
        '
        Me.Symbol5TypeLabel.AutoSize = True
        Me.Symbol5TypeLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol5TypeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol5TypeLabel.Location = New System.Drawing.Point(5, 223)
        Me.Symbol5TypeLabel.Name = "Symbol5TypeLabel"
        Me.Symbol5TypeLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol5TypeLabel.TabIndex = 10
        Me.Symbol5TypeLabel.Text = "Symbol type:"
        '
        'Symbol5Note
        '
        Me.Symbol5Note.AutoSize = True
        Me.Symbol5Note.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol5Note.Location = New System.Drawing.Point(5, 193)
        Me.Symbol5Note.Name = "Symbol5Note"
        Me.Symbol5Note.Size = New System.Drawing.Size(34, 15)
        Me.Symbol5Note.TabIndex = 9
        Me.Symbol5Note.Text = "none"
        '
        'Symbol5NoteLabel
        '
        Me.Symbol5NoteLabel.AutoSize = True
        Me.Symbol5NoteLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol5NoteLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol5NoteLabel.Location = New System.Drawing.Point(5, 176)
        Me.Symbol5NoteLabel.Name = "Symbol5NoteLabel"
        Me.Symbol5NoteLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol5NoteLabel.TabIndex = 8
        Me.Symbol5NoteLabel.Text = "Symbol Note:"
        '
        'Symbol5Text2
        '
        Me.Symbol5Text2.AutoSize = True
        Me.Symbol5Text2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol5Text2.Location = New System.Drawing.Point(5, 136)
        Me.Symbol5Text2.Name = "Symbol5Text2"
        Me.Symbol5Text2.Size = New System.Drawing.Size(34, 15)
        Me.Symbol5Text2.TabIndex = 6
        Me.Symbol5Text2.Text = "none"
        '
        'Symbol5VerticalLevelLabel
        '
        Me.Symbol5VerticalLevelLabel.AutoSize = True
        Me.Symbol5VerticalLevelLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol5VerticalLevelLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol5VerticalLevelLabel.Location = New System.Drawing.Point(5, 55)
        Me.Symbol5VerticalLevelLabel.Name = "Symbol5VerticalLevelLabel"
        Me.Symbol5VerticalLevelLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol5VerticalLevelLabel.TabIndex = 2
        Me.Symbol5VerticalLevelLabel.Text = "Vertical level:"
        '
        'Symbol5Text3
        '
        Me.Symbol5Text3.AutoSize = True
        Me.Symbol5Text3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol5Text3.Location = New System.Drawing.Point(5, 153)
        Me.Symbol5Text3.Name = "Symbol5Text3"
        Me.Symbol5Text3.Size = New System.Drawing.Size(34, 15)
        Me.Symbol5Text3.TabIndex = 7
        Me.Symbol5Text3.Text = "none"
        '
        'Symbol5TextLabel
        '
        Me.Symbol5TextLabel.AutoSize = True
        Me.Symbol5TextLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol5TextLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol5TextLabel.Location = New System.Drawing.Point(5, 101)
        Me.Symbol5TextLabel.Name = "Symbol5TextLabel"
        Me.Symbol5TextLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol5TextLabel.TabIndex = 4
        Me.Symbol5TextLabel.Text = "Symbol Text:"
        '
        'Symbol5Text1
        '
        Me.Symbol5Text1.AutoSize = True
        Me.Symbol5Text1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol5Text1.Location = New System.Drawing.Point(5, 119)
        Me.Symbol5Text1.Name = "Symbol5Text1"
        Me.Symbol5Text1.Size = New System.Drawing.Size(34, 15)
        Me.Symbol5Text1.TabIndex = 5
        Me.Symbol5Text1.Text = "none"
        '
        'Symbol5DateLabel
        '
        Me.Symbol5DateLabel.AutoSize = True
        Me.Symbol5DateLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol5DateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol5DateLabel.Location = New System.Drawing.Point(5, 6)
        Me.Symbol5DateLabel.Name = "Symbol5DateLabel"
        Me.Symbol5DateLabel.Size = New System.Drawing.Size(75, 15)
        Me.Symbol5DateLabel.TabIndex = 0
        Me.Symbol5DateLabel.Text = "Date field 5:"
        '
        'DateField5
        '
        Me.DateField5.AutoSize = True
        Me.DateField5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DateField5.Location = New System.Drawing.Point(5, 24)
        Me.DateField5.Name = "DateField5"
        Me.DateField5.Size = New System.Drawing.Size(34, 15)
        Me.DateField5.TabIndex = 1
        Me.DateField5.Text = "none"
        '
        'Symbol5Level
        '
        Me.Symbol5Level.AutoSize = True
        Me.Symbol5Level.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol5Level.Location = New System.Drawing.Point(5, 74)
        Me.Symbol5Level.Name = "Symbol5Level"
        Me.Symbol5Level.Size = New System.Drawing.Size(72, 15)
        Me.Symbol5Level.TabIndex = 3
        Me.Symbol5Level.Text = "Default level"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.Symbol7Type)
        Me.Panel5.Controls.Add(Me.Symbol7TypeLabel)
        Me.Panel5.Controls.Add(Me.Symbol7Note)
        Me.Panel5.Controls.Add(Me.Symbol7NoteLabel)
        Me.Panel5.Controls.Add(Me.Symbol7Text2)
        Me.Panel5.Controls.Add(Me.Symbol7TextLabel)
        Me.Panel5.Controls.Add(Me.Symbol7Text3)
        Me.Panel5.Controls.Add(Me.Symbol7VerticalLevelLabel)
        Me.Panel5.Controls.Add(Me.Symbol7Text1)
        Me.Panel5.Controls.Add(Me.Symbol7DateLabel)
        Me.Panel5.Controls.Add(Me.DateField7)
        Me.Panel5.Controls.Add(Me.Symbol7Level)
        Me.Panel5.Location = New System.Drawing.Point(824, 104)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(127, 271)
        Me.Panel5.TabIndex = 30
        '
        'Symbol7Type
        '
        Me.Symbol7Type.AutoSize = True
        Me.Symbol7Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol7Type.Location = New System.Drawing.Point(3, 240)
        Me.Symbol7Type.Name = "Symbol7Type"
        Me.Symbol7Type.Size = New System.Drawing.Size(45, 15)
        Me.Symbol7Type.TabIndex = 11
        Me.Symbol7Type.Text = "normal"
        '
        'Symbol7TypeLabel
        '
        Me.Symbol7TypeLabel.AutoSize = True
        Me.Symbol7TypeLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol7TypeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol7TypeLabel.Location = New System.Drawing.Point(3, 225)
        Me.Symbol7TypeLabel.Name = "Symbol7TypeLabel"
        Me.Symbol7TypeLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol7TypeLabel.TabIndex = 10
        Me.Symbol7TypeLabel.Text = "Symbol type:"
        '
        'Symbol7Note
        '
        Me.Symbol7Note.AutoSize = True
        Me.Symbol7Note.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol7Note.Location = New System.Drawing.Point(5, 195)
        Me.Symbol7Note.Name = "Symbol7Note"
        Me.Symbol7Note.Size = New System.Drawing.Size(34, 15)
        Me.Symbol7Note.TabIndex = 9
        Me.Symbol7Note.Text = "none"
        '
        'Symbol7NoteLabel
        '
        Me.Symbol7NoteLabel.AutoSize = True
        Me.Symbol7NoteLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol7NoteLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol7NoteLabel.Location = New System.Drawing.Point(5, 178)
        Me.Symbol7NoteLabel.Name = "Symbol7NoteLabel"
        Me.Symbol7NoteLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol7NoteLabel.TabIndex = 8
        Me.Symbol7NoteLabel.Text = "Symbol Note:"
        '
        'Symbol7Text2
        '
        Me.Symbol7Text2.AutoSize = True
        Me.Symbol7Text2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol7Text2.Location = New System.Drawing.Point(5, 138)
        Me.Symbol7Text2.Name = "Symbol7Text2"
        Me.Symbol7Text2.Size = New System.Drawing.Size(34, 15)
        Me.Symbol7Text2.TabIndex = 6
        Me.Symbol7Text2.Text = "none"
        '
        'Symbol7TextLabel
        '
        Me.Symbol7TextLabel.AutoSize = True
        Me.Symbol7TextLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol7TextLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol7TextLabel.Location = New System.Drawing.Point(5, 103)
        Me.Symbol7TextLabel.Name = "Symbol7TextLabel"
        Me.Symbol7TextLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol7TextLabel.TabIndex = 4
        Me.Symbol7TextLabel.Text = "Symbol Text:"
        '
        'Symbol7Text3
        '
        Me.Symbol7Text3.AutoSize = True
        Me.Symbol7Text3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol7Text3.Location = New System.Drawing.Point(5, 155)
        Me.Symbol7Text3.Name = "Symbol7Text3"
        Me.Symbol7Text3.Size = New System.Drawing.Size(34, 15)
        Me.Symbol7Text3.TabIndex = 7
        Me.Symbol7Text3.Text = "none"
        '
        'Symbol7VerticalLevelLabel
        '
        Me.Symbol7VerticalLevelLabel.AutoSize = True
        Me.Symbol7VerticalLevelLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol7VerticalLevelLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol7VerticalLevelLabel.Location = New System.Drawing.Point(5, 55)
        Me.Symbol7VerticalLevelLabel.Name = "Symbol7VerticalLevelLabel"
        Me.Symbol7VerticalLevelLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol7VerticalLevelLabel.TabIndex = 2
        Me.Symbol7VerticalLevelLabel.Text = "Vertical level:"
        '
        'Symbol7Text1
        '
        Me.Symbol7Text1.AutoSize = True
        Me.Symbol7Text1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol7Text1.Location = New System.Drawing.Point(5, 121)
        Me.Symbol7Text1.Name = "Symbol7Text1"
        Me.Symbol7Text1.Size = New System.Drawing.Size(34, 15)
        Me.Symbol7Text1.TabIndex = 5
        Me.Symbol7Text1.Text = "none"
        '
        'Symbol7DateLabel
        '
        Me.Symbol7DateLabel.AutoSize = True
        Me.Symbol7DateLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol7DateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol7DateLabel.Location = New System.Drawing.Point(5, 6)
        Me.Symbol7DateLabel.Name = "Symbol7DateLabel"
        Me.Symbol7DateLabel.Size = New System.Drawing.Size(75, 15)
        Me.Symbol7DateLabel.TabIndex = 0
        Me.Symbol7DateLabel.Text = "Date field 7:"
        '
        'DateField7
        '
        Me.DateField7.AutoSize = True
        Me.DateField7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DateField7.Location = New System.Drawing.Point(5, 24)
        Me.DateField7.Name = "DateField7"
        Me.DateField7.Size = New System.Drawing.Size(34, 15)
        Me.DateField7.TabIndex = 1
        Me.DateField7.Text = "none"
        Me.DateField7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Symbol7Level
        '
        Me.Symbol7Level.AutoSize = True
        Me.Symbol7Level.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol7Level.Location = New System.Drawing.Point(5, 74)
        Me.Symbol7Level.Name = "Symbol7Level"
        Me.Symbol7Level.Size = New System.Drawing.Size(72, 15)
        Me.Symbol7Level.TabIndex = 3
        Me.Symbol7Level.Text = "Default level"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.Symbol4Type)
        Me.Panel4.Controls.Add(Me.Symbol4TypeLabel)
        Me.Panel4.Controls.Add(Me.Symbol4Note)
        Me.Panel4.Controls.Add(Me.Symbol4NoteLabel)
        Me.Panel4.Controls.Add(Me.Symbol4Text2)
        Me.Panel4.Controls.Add(Me.Symbol4VerticalLevelLabel)
        Me.Panel4.Controls.Add(Me.Symbol4Text3)
        Me.Panel4.Controls.Add(Me.Symbol4TextLabel)
        Me.Panel4.Controls.Add(Me.Symbol4Text1)
        Me.Panel4.Controls.Add(Me.Symbol4DateLabel)
        Me.Panel4.Controls.Add(Me.DateField4)
        Me.Panel4.Controls.Add(Me.Symbol4Level)
        Me.Panel4.Location = New System.Drawing.Point(418, 106)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(127, 269)
        Me.Panel4.TabIndex = 27
        '
        'Symbol4Type
        '
        Me.Symbol4Type.AutoSize = True
        Me.Symbol4Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol4Type.Location = New System.Drawing.Point(8, 238)
        Me.Symbol4Type.Name = "Symbol4Type"
        Me.Symbol4Type.Size = New System.Drawing.Size(45, 15)
        Me.Symbol4Type.TabIndex = 11
        Me.Symbol4Type.Text = "normal"
        '
        'Symbol4TypeLabel
        '
        Me.Symbol4TypeLabel.AutoSize = True
        Me.Symbol4TypeLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol4TypeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol4TypeLabel.Location = New System.Drawing.Point(5, 223)
        Me.Symbol4TypeLabel.Name = "Symbol4TypeLabel"
        Me.Symbol4TypeLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol4TypeLabel.TabIndex = 10
        Me.Symbol4TypeLabel.Text = "Symbol type:"
        '
        'Symbol4Note
        '
        Me.Symbol4Note.AutoSize = True
        Me.Symbol4Note.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol4Note.Location = New System.Drawing.Point(8, 193)
        Me.Symbol4Note.Name = "Symbol4Note"
        Me.Symbol4Note.Size = New System.Drawing.Size(34, 15)
        Me.Symbol4Note.TabIndex = 9
        Me.Symbol4Note.Text = "none"
        '
        'Symbol4NoteLabel
        '
        Me.Symbol4NoteLabel.AutoSize = True
        Me.Symbol4NoteLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol4NoteLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol4NoteLabel.Location = New System.Drawing.Point(5, 176)
        Me.Symbol4NoteLabel.Name = "Symbol4NoteLabel"
        Me.Symbol4NoteLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol4NoteLabel.TabIndex = 8
        Me.Symbol4NoteLabel.Text = "Symbol Note:"
        '
        'Symbol4Text2
        '
        Me.Symbol4Text2.AutoSize = True
        Me.Symbol4Text2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol4Text2.Location = New System.Drawing.Point(8, 136)
        Me.Symbol4Text2.Name = "Symbol4Text2"
        Me.Symbol4Text2.Size = New System.Drawing.Size(34, 15)
        Me.Symbol4Text2.TabIndex = 6
        Me.Symbol4Text2.Text = "none"
        '
        'Symbol4VerticalLevelLabel
        '
        Me.Symbol4VerticalLevelLabel.AutoSize = True
        Me.Symbol4VerticalLevelLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol4VerticalLevelLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol4VerticalLevelLabel.Location = New System.Drawing.Point(5, 55)
        Me.Symbol4VerticalLevelLabel.Name = "Symbol4VerticalLevelLabel"
        Me.Symbol4VerticalLevelLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol4VerticalLevelLabel.TabIndex = 2
        Me.Symbol4VerticalLevelLabel.Text = "Vertical level:"
        '
        'Symbol4Text3
        '
        Me.Symbol4Text3.AutoSize = True
        Me.Symbol4Text3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol4Text3.Location = New System.Drawing.Point(8, 153)
        Me.Symbol4Text3.Name = "Symbol4Text3"
        Me.Symbol4Text3.Size = New System.Drawing.Size(34, 15)
        Me.Symbol4Text3.TabIndex = 7
        Me.Symbol4Text3.Text = "none"
        '
        'Symbol4TextLabel
        '
        Me.Symbol4TextLabel.AutoSize = True
        Me.Symbol4TextLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol4TextLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol4TextLabel.Location = New System.Drawing.Point(5, 101)
        Me.Symbol4TextLabel.Name = "Symbol4TextLabel"
        Me.Symbol4TextLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol4TextLabel.TabIndex = 4
        Me.Symbol4TextLabel.Text = "Symbol Text:"
        '
        'Symbol4Text1
        '
        Me.Symbol4Text1.AutoSize = True
        Me.Symbol4Text1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol4Text1.Location = New System.Drawing.Point(8, 119)
        Me.Symbol4Text1.Name = "Symbol4Text1"
        Me.Symbol4Text1.Size = New System.Drawing.Size(34, 15)
        Me.Symbol4Text1.TabIndex = 5
        Me.Symbol4Text1.Text = "none"
        '
        'Symbol4DateLabel
        '
        Me.Symbol4DateLabel.AutoSize = True
        Me.Symbol4DateLabel.BackColor = System.Drawing.Color.Transparent
        Me.Symbol4DateLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol4DateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol4DateLabel.Location = New System.Drawing.Point(5, 6)
        Me.Symbol4DateLabel.Name = "Symbol4DateLabel"
        Me.Symbol4DateLabel.Size = New System.Drawing.Size(75, 15)
        Me.Symbol4DateLabel.TabIndex = 0
        Me.Symbol4DateLabel.Text = "Date field 4:"
        '
        'DateField4
        '
        Me.DateField4.AutoSize = True
        Me.DateField4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DateField4.Location = New System.Drawing.Point(5, 24)
        Me.DateField4.Name = "DateField4"
        Me.DateField4.Size = New System.Drawing.Size(34, 15)
        Me.DateField4.TabIndex = 1
        Me.DateField4.Text = "none"
        '
        'Symbol4Level
        '
        Me.Symbol4Level.AutoSize = True
        Me.Symbol4Level.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol4Level.Location = New System.Drawing.Point(5, 74)
        Me.Symbol4Level.Name = "Symbol4Level"
        Me.Symbol4Level.Size = New System.Drawing.Size(72, 15)
        Me.Symbol4Level.TabIndex = 3
        Me.Symbol4Level.Text = "Default level"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Symbol3Type)
        Me.Panel3.Controls.Add(Me.Symbol3TypeLabel)
        Me.Panel3.Controls.Add(Me.Symbol3Note)
        Me.Panel3.Controls.Add(Me.Symbol3NoteLabel)
        Me.Panel3.Controls.Add(Me.Symbol3Text2)
        Me.Panel3.Controls.Add(Me.Symbol3VerticalLevelLabel)
        Me.Panel3.Controls.Add(Me.Symbol3Text3)
        Me.Panel3.Controls.Add(Me.Symbol3TextLabel)
        Me.Panel3.Controls.Add(Me.Symbol3Text1)
        Me.Panel3.Controls.Add(Me.Symbol3DateLabel)
        Me.Panel3.Controls.Add(Me.DateField3)
        Me.Panel3.Controls.Add(Me.Symbol3Level)
        Me.Panel3.Location = New System.Drawing.Point(280, 106)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(127, 269)
        Me.Panel3.TabIndex = 26
        '
        'Symbol3Type
        '
        Me.Symbol3Type.AutoSize = True
        Me.Symbol3Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol3Type.Location = New System.Drawing.Point(8, 238)
        Me.Symbol3Type.Name = "Symbol3Type"
        Me.Symbol3Type.Size = New System.Drawing.Size(45, 15)
        Me.Symbol3Type.TabIndex = 11
        Me.Symbol3Type.Text = "normal"
        '
        'Symbol3TypeLabel
        '
        Me.Symbol3TypeLabel.AutoSize = True
        Me.Symbol3TypeLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol3TypeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol3TypeLabel.Location = New System.Drawing.Point(8, 223)
        Me.Symbol3TypeLabel.Name = "Symbol3TypeLabel"
        Me.Symbol3TypeLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol3TypeLabel.TabIndex = 10
        Me.Symbol3TypeLabel.Text = "Symbol type:"
        '
        'Symbol3Note
        '
        Me.Symbol3Note.AutoSize = True
        Me.Symbol3Note.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol3Note.Location = New System.Drawing.Point(8, 191)
        Me.Symbol3Note.Name = "Symbol3Note"
        Me.Symbol3Note.Size = New System.Drawing.Size(34, 15)
        Me.Symbol3Note.TabIndex = 9
        Me.Symbol3Note.Text = "none"
        '
        'Symbol3NoteLabel
        '
        Me.Symbol3NoteLabel.AutoSize = True
        Me.Symbol3NoteLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol3NoteLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol3NoteLabel.Location = New System.Drawing.Point(5, 176)
        Me.Symbol3NoteLabel.Name = "Symbol3NoteLabel"
        Me.Symbol3NoteLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol3NoteLabel.TabIndex = 8
        Me.Symbol3NoteLabel.Text = "Symbol Note:"
        '
        'Symbol3Text2
        '
        Me.Symbol3Text2.AutoSize = True
        Me.Symbol3Text2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol3Text2.Location = New System.Drawing.Point(8, 136)
        Me.Symbol3Text2.Name = "Symbol3Text2"
        Me.Symbol3Text2.Size = New System.Drawing.Size(34, 15)
        Me.Symbol3Text2.TabIndex = 6
        Me.Symbol3Text2.Text = "none"
        '
        'Symbol3VerticalLevelLabel
        '
        Me.Symbol3VerticalLevelLabel.AutoSize = True
        Me.Symbol3VerticalLevelLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol3VerticalLevelLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol3VerticalLevelLabel.Location = New System.Drawing.Point(5, 55)
        Me.Symbol3VerticalLevelLabel.Name = "Symbol3VerticalLevelLabel"
        Me.Symbol3VerticalLevelLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol3VerticalLevelLabel.TabIndex = 2
        Me.Symbol3VerticalLevelLabel.Text = "Vertical level:"
        '
        'Symbol3Text3
        '
        Me.Symbol3Text3.AutoSize = True
        Me.Symbol3Text3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol3Text3.Location = New System.Drawing.Point(8, 153)
        Me.Symbol3Text3.Name = "Symbol3Text3"
        Me.Symbol3Text3.Size = New System.Drawing.Size(34, 15)
        Me.Symbol3Text3.TabIndex = 7
        Me.Symbol3Text3.Text = "none"
        '
        'Symbol3TextLabel
        '
        Me.Symbol3TextLabel.AutoSize = True
        Me.Symbol3TextLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol3TextLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol3TextLabel.Location = New System.Drawing.Point(5, 101)
        Me.Symbol3TextLabel.Name = "Symbol3TextLabel"
        Me.Symbol3TextLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol3TextLabel.TabIndex = 4
        Me.Symbol3TextLabel.Text = "Symbol Text:"
        '
        'Symbol3Text1
        '
        Me.Symbol3Text1.AutoSize = True
        Me.Symbol3Text1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol3Text1.Location = New System.Drawing.Point(8, 119)
        Me.Symbol3Text1.Name = "Symbol3Text1"
        Me.Symbol3Text1.Size = New System.Drawing.Size(34, 15)
        Me.Symbol3Text1.TabIndex = 5
        Me.Symbol3Text1.Text = "none"
        '
        'Symbol3DateLabel
        '
        Me.Symbol3DateLabel.AutoSize = True
        Me.Symbol3DateLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol3DateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol3DateLabel.Location = New System.Drawing.Point(5, 6)
        Me.Symbol3DateLabel.Name = "Symbol3DateLabel"
        Me.Symbol3DateLabel.Size = New System.Drawing.Size(75, 15)
        Me.Symbol3DateLabel.TabIndex = 0
        Me.Symbol3DateLabel.Text = "Date field 3:"
        '
        'DateField3
        '
        Me.DateField3.AutoSize = True
        Me.DateField3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DateField3.Location = New System.Drawing.Point(5, 24)
        Me.DateField3.Name = "DateField3"
        Me.DateField3.Size = New System.Drawing.Size(34, 15)
        Me.DateField3.TabIndex = 1
        Me.DateField3.Text = "none"
        '
        'Symbol3Level
        '
        Me.Symbol3Level.AccessibleDescription = ""
        Me.Symbol3Level.AutoSize = True
        Me.Symbol3Level.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol3Level.Location = New System.Drawing.Point(5, 74)
        Me.Symbol3Level.Name = "Symbol3Level"
        Me.Symbol3Level.Size = New System.Drawing.Size(72, 15)
        Me.Symbol3Level.TabIndex = 3
        Me.Symbol3Level.Text = "Default level"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Symbol2Type)
        Me.Panel2.Controls.Add(Me.Symbol2TypeLabel)
        Me.Panel2.Controls.Add(Me.Symbol2Note)
        Me.Panel2.Controls.Add(Me.Symbol2NoteLabel)
        Me.Panel2.Controls.Add(Me.Symbol2Text2)
        Me.Panel2.Controls.Add(Me.Symbol2VerticalLevelLabel)
        Me.Panel2.Controls.Add(Me.Symbol2Text3)
        Me.Panel2.Controls.Add(Me.Symbol2Text1)
        Me.Panel2.Controls.Add(Me.Symbol2TextLabel)
        Me.Panel2.Controls.Add(Me.Symbol2DateLabel)
        Me.Panel2.Controls.Add(Me.Symbol2Level)
        Me.Panel2.Controls.Add(Me.DateField2)
        Me.Panel2.Location = New System.Drawing.Point(146, 106)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(127, 269)
        Me.Panel2.TabIndex = 25
        '
        'Symbol2Type
        '
        Me.Symbol2Type.AutoSize = True
        Me.Symbol2Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol2Type.Location = New System.Drawing.Point(9, 238)
        Me.Symbol2Type.Name = "Symbol2Type"
        Me.Symbol2Type.Size = New System.Drawing.Size(45, 15)
        Me.Symbol2Type.TabIndex = 11
        Me.Symbol2Type.Text = "normal"
        '
        'Symbol2TypeLabel
        '
        Me.Symbol2TypeLabel.AutoSize = True
        Me.Symbol2TypeLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol2TypeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol2TypeLabel.Location = New System.Drawing.Point(5, 223)
        Me.Symbol2TypeLabel.Name = "Symbol2TypeLabel"
        Me.Symbol2TypeLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol2TypeLabel.TabIndex = 10
        Me.Symbol2TypeLabel.Text = "Symbol type:"
        '
        'Symbol2Note
        '
        Me.Symbol2Note.AutoSize = True
        Me.Symbol2Note.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol2Note.Location = New System.Drawing.Point(9, 193)
        Me.Symbol2Note.Name = "Symbol2Note"
        Me.Symbol2Note.Size = New System.Drawing.Size(34, 15)
        Me.Symbol2Note.TabIndex = 9
        Me.Symbol2Note.Text = "none"
        '
        'Symbol2NoteLabel
        '
        Me.Symbol2NoteLabel.AutoSize = True
        Me.Symbol2NoteLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol2NoteLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol2NoteLabel.Location = New System.Drawing.Point(5, 176)
        Me.Symbol2NoteLabel.Name = "Symbol2NoteLabel"
        Me.Symbol2NoteLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol2NoteLabel.TabIndex = 8
        Me.Symbol2NoteLabel.Text = "Symbol Note:"
        '
        'Symbol2Text2
        '
        Me.Symbol2Text2.AutoSize = True
        Me.Symbol2Text2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol2Text2.Location = New System.Drawing.Point(9, 136)
        Me.Symbol2Text2.Name = "Symbol2Text2"
        Me.Symbol2Text2.Size = New System.Drawing.Size(34, 15)
        Me.Symbol2Text2.TabIndex = 6
        Me.Symbol2Text2.Text = "none"
        '
        'Symbol2VerticalLevelLabel
        '
        Me.Symbol2VerticalLevelLabel.AutoSize = True
        Me.Symbol2VerticalLevelLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol2VerticalLevelLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol2VerticalLevelLabel.Location = New System.Drawing.Point(5, 55)
        Me.Symbol2VerticalLevelLabel.Name = "Symbol2VerticalLevelLabel"
        Me.Symbol2VerticalLevelLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol2VerticalLevelLabel.TabIndex = 2
        Me.Symbol2VerticalLevelLabel.Text = "Vertical level:"
        '
        'Symbol2Text3
        '
        Me.Symbol2Text3.AutoSize = True
        Me.Symbol2Text3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol2Text3.Location = New System.Drawing.Point(9, 153)
        Me.Symbol2Text3.Name = "Symbol2Text3"
        Me.Symbol2Text3.Size = New System.Drawing.Size(34, 15)
        Me.Symbol2Text3.TabIndex = 7
        Me.Symbol2Text3.Text = "none"
        '
        'Symbol2Text1
        '
        Me.Symbol2Text1.AutoSize = True
        Me.Symbol2Text1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol2Text1.Location = New System.Drawing.Point(9, 119)
        Me.Symbol2Text1.Name = "Symbol2Text1"
        Me.Symbol2Text1.Size = New System.Drawing.Size(34, 15)
        Me.Symbol2Text1.TabIndex = 5
        Me.Symbol2Text1.Text = "none"
        '
        'Symbol2TextLabel
        '
        Me.Symbol2TextLabel.AutoSize = True
        Me.Symbol2TextLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol2TextLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol2TextLabel.Location = New System.Drawing.Point(5, 101)
        Me.Symbol2TextLabel.Name = "Symbol2TextLabel"
        Me.Symbol2TextLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol2TextLabel.TabIndex = 4
        Me.Symbol2TextLabel.Text = "Symbol Text:"
        '
        'Symbol2DateLabel
        '
        Me.Symbol2DateLabel.AutoSize = True
        Me.Symbol2DateLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol2DateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol2DateLabel.Location = New System.Drawing.Point(5, 6)
        Me.Symbol2DateLabel.Name = "Symbol2DateLabel"
        Me.Symbol2DateLabel.Size = New System.Drawing.Size(75, 15)
        Me.Symbol2DateLabel.TabIndex = 0
        Me.Symbol2DateLabel.Text = "Date field 2:"
        '
        'Symbol2Level
        '
        Me.Symbol2Level.AutoSize = True
        Me.Symbol2Level.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol2Level.Location = New System.Drawing.Point(5, 74)
        Me.Symbol2Level.Name = "Symbol2Level"
        Me.Symbol2Level.Size = New System.Drawing.Size(72, 15)
        Me.Symbol2Level.TabIndex = 3
        Me.Symbol2Level.Text = "Default level"
        '
        'DateField2
        '
        Me.DateField2.AutoSize = True
        Me.DateField2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DateField2.Location = New System.Drawing.Point(5, 24)
        Me.DateField2.Name = "DateField2"
        Me.DateField2.Size = New System.Drawing.Size(38, 15)
        Me.DateField2.TabIndex = 1
        Me.DateField2.Text = "Finish"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Symbol1Type)
        Me.Panel1.Controls.Add(Me.Symbol1Note)
        Me.Panel1.Controls.Add(Me.Symbol1TypeLabel)
        Me.Panel1.Controls.Add(Me.Symbol1NoteLabel)
        Me.Panel1.Controls.Add(Me.Symbol1Text2)
        Me.Panel1.Controls.Add(Me.Symbol1Text3)
        Me.Panel1.Controls.Add(Me.Symbol1Text1)
        Me.Panel1.Controls.Add(Me.Symbol1TextLabel)
        Me.Panel1.Controls.Add(Me.Symbol1Level)
        Me.Panel1.Controls.Add(Me.DateField1)
        Me.Panel1.Controls.Add(Me.Symbol1DateLabel)
        Me.Panel1.Controls.Add(Me.Symbol1VerticalLevelLabel)
        Me.Panel1.Location = New System.Drawing.Point(8, 104)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(127, 271)
        Me.Panel1.TabIndex = 24
        '
        'Symbol1Type
        '
        Me.Symbol1Type.AutoSize = True
        Me.Symbol1Type.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol1Type.Location = New System.Drawing.Point(5, 240)
        Me.Symbol1Type.Name = "Symbol1Type"
        Me.Symbol1Type.Size = New System.Drawing.Size(45, 15)
        Me.Symbol1Type.TabIndex = 11
        Me.Symbol1Type.Text = "normal"
        '
        'Symbol1Note
        '
        Me.Symbol1Note.AutoSize = True
        Me.Symbol1Note.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol1Note.Location = New System.Drawing.Point(5, 195)
        Me.Symbol1Note.Name = "Symbol1Note"
        Me.Symbol1Note.Size = New System.Drawing.Size(34, 15)
        Me.Symbol1Note.TabIndex = 9
        Me.Symbol1Note.Text = "none"
        '
        'Symbol1TypeLabel
        '
        Me.Symbol1TypeLabel.AutoSize = True
        Me.Symbol1TypeLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol1TypeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol1TypeLabel.Location = New System.Drawing.Point(5, 225)
        Me.Symbol1TypeLabel.Name = "Symbol1TypeLabel"
        Me.Symbol1TypeLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol1TypeLabel.TabIndex = 10
        Me.Symbol1TypeLabel.Text = "Symbol type:"
        '
        'Symbol1NoteLabel
        '
        Me.Symbol1NoteLabel.AutoSize = True
        Me.Symbol1NoteLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol1NoteLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol1NoteLabel.Location = New System.Drawing.Point(4, 180)
        Me.Symbol1NoteLabel.Name = "Symbol1NoteLabel"
        Me.Symbol1NoteLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol1NoteLabel.TabIndex = 8
        Me.Symbol1NoteLabel.Text = "Symbol Note:"
        '
        'Symbol1Text2
        '
        Me.Symbol1Text2.AutoSize = True
        Me.Symbol1Text2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol1Text2.Location = New System.Drawing.Point(5, 140)
        Me.Symbol1Text2.Name = "Symbol1Text2"
        Me.Symbol1Text2.Size = New System.Drawing.Size(34, 15)
        Me.Symbol1Text2.TabIndex = 6
        Me.Symbol1Text2.Text = "none"
        '
        'Symbol1Text3
        '
        Me.Symbol1Text3.AutoSize = True
        Me.Symbol1Text3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol1Text3.Location = New System.Drawing.Point(5, 157)
        Me.Symbol1Text3.Name = "Symbol1Text3"
        Me.Symbol1Text3.Size = New System.Drawing.Size(34, 15)
        Me.Symbol1Text3.TabIndex = 7
        Me.Symbol1Text3.Text = "none"
        '
        'Symbol1Text1
        '
        Me.Symbol1Text1.AutoSize = True
        Me.Symbol1Text1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol1Text1.Location = New System.Drawing.Point(5, 123)
        Me.Symbol1Text1.Name = "Symbol1Text1"
        Me.Symbol1Text1.Size = New System.Drawing.Size(34, 15)
        Me.Symbol1Text1.TabIndex = 5
        Me.Symbol1Text1.Text = "none"
        '
        'Symbol1TextLabel
        '
        Me.Symbol1TextLabel.AutoSize = True
        Me.Symbol1TextLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol1TextLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol1TextLabel.Location = New System.Drawing.Point(5, 105)
        Me.Symbol1TextLabel.Name = "Symbol1TextLabel"
        Me.Symbol1TextLabel.Size = New System.Drawing.Size(79, 15)
        Me.Symbol1TextLabel.TabIndex = 4
        Me.Symbol1TextLabel.Text = "Symbol Text:"
        '
        'Symbol1Level
        '
        Me.Symbol1Level.AutoSize = True
        Me.Symbol1Level.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Symbol1Level.Location = New System.Drawing.Point(5, 74)
        Me.Symbol1Level.Name = "Symbol1Level"
        Me.Symbol1Level.Size = New System.Drawing.Size(44, 15)
        Me.Symbol1Level.TabIndex = 3
        Me.Symbol1Level.Text = "Middle"
        '
        'DateField1
        '
        Me.DateField1.AutoSize = True
        Me.DateField1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DateField1.Location = New System.Drawing.Point(5, 24)
        Me.DateField1.Name = "DateField1"
        Me.DateField1.Size = New System.Drawing.Size(31, 15)
        Me.DateField1.TabIndex = 1
        Me.DateField1.Text = "Start"
        '
        'Symbol1DateLabel
        '
        Me.Symbol1DateLabel.AutoSize = True
        Me.Symbol1DateLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol1DateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol1DateLabel.Location = New System.Drawing.Point(5, 6)
        Me.Symbol1DateLabel.Name = "Symbol1DateLabel"
        Me.Symbol1DateLabel.Size = New System.Drawing.Size(75, 15)
        Me.Symbol1DateLabel.TabIndex = 0
        Me.Symbol1DateLabel.Text = "Date field 1:"
        '
        'Symbol1VerticalLevelLabel
        '
        Me.Symbol1VerticalLevelLabel.AutoSize = True
        Me.Symbol1VerticalLevelLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Symbol1VerticalLevelLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Symbol1VerticalLevelLabel.Location = New System.Drawing.Point(5, 55)
        Me.Symbol1VerticalLevelLabel.Name = "Symbol1VerticalLevelLabel"
        Me.Symbol1VerticalLevelLabel.Size = New System.Drawing.Size(82, 15)
        Me.Symbol1VerticalLevelLabel.TabIndex = 2
        Me.Symbol1VerticalLevelLabel.Text = "Vertical level:"
        '
        'BTNSymbol7
        '
        Me.BTNSymbol7.AutoSize = True
        Me.BTNSymbol7.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNSymbol7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNSymbol7.FlatAppearance.BorderSize = 0
        Me.BTNSymbol7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNSymbol7.Location = New System.Drawing.Point(876, 77)
        Me.BTNSymbol7.Name = "BTNSymbol7"
        Me.BTNSymbol7.Size = New System.Drawing.Size(22, 22)
        Me.BTNSymbol7.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.BTNSymbol7, "Define the seventh symbol: its date column, shape, text and note.")
        Me.BTNSymbol7.UseVisualStyleBackColor = False
        '
        'BTNSymbol6
        '
        Me.BTNSymbol6.AutoSize = True
        Me.BTNSymbol6.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNSymbol6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNSymbol6.FlatAppearance.BorderSize = 0
        Me.BTNSymbol6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNSymbol6.Location = New System.Drawing.Point(739, 77)
        Me.BTNSymbol6.Name = "BTNSymbol6"
        Me.BTNSymbol6.Size = New System.Drawing.Size(22, 22)
        Me.BTNSymbol6.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.BTNSymbol6, "Define the sixth symbol: its date column, shape, text and note.")
        Me.BTNSymbol6.UseVisualStyleBackColor = False
        '
        'BTNSymbol5
        '
        Me.BTNSymbol5.AutoSize = True
        Me.BTNSymbol5.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNSymbol5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNSymbol5.FlatAppearance.BorderSize = 0
        Me.BTNSymbol5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNSymbol5.Location = New System.Drawing.Point(604, 77)
        Me.BTNSymbol5.Name = "BTNSymbol5"
        Me.BTNSymbol5.Size = New System.Drawing.Size(22, 22)
        Me.BTNSymbol5.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.BTNSymbol5, "Define the fifth symbol: its date column, shape, text and note.")
        Me.BTNSymbol5.UseVisualStyleBackColor = False
        '
        'BTNSymbol2
        '
        Me.BTNSymbol2.AutoSize = True
        Me.BTNSymbol2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNSymbol2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BTNSymbol2.FlatAppearance.BorderSize = 0
        Me.BTNSymbol2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNSymbol2.Location = New System.Drawing.Point(198, 77)
        Me.BTNSymbol2.Name = "BTNSymbol2"
        Me.BTNSymbol2.Size = New System.Drawing.Size(22, 22)
        Me.BTNSymbol2.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.BTNSymbol2, "Define the second symbol: its date column, shape, text and note.")
        Me.BTNSymbol2.UseVisualStyleBackColor = False
        '
        'BTNSymbol4
        '
        Me.BTNSymbol4.AutoSize = True
        Me.BTNSymbol4.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNSymbol4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNSymbol4.FlatAppearance.BorderSize = 0
        Me.BTNSymbol4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNSymbol4.Location = New System.Drawing.Point(470, 77)
        Me.BTNSymbol4.Name = "BTNSymbol4"
        Me.BTNSymbol4.Size = New System.Drawing.Size(22, 22)
        Me.BTNSymbol4.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.BTNSymbol4, "Define the fourth symbol: its date column, shape, text and note.")
        Me.BTNSymbol4.UseVisualStyleBackColor = False
        '
        'BTNSymbol3
        '
        Me.BTNSymbol3.AutoSize = True
        Me.BTNSymbol3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNSymbol3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BTNSymbol3.FlatAppearance.BorderSize = 0
        Me.BTNSymbol3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNSymbol3.Location = New System.Drawing.Point(332, 77)
        Me.BTNSymbol3.Name = "BTNSymbol3"
        Me.BTNSymbol3.Size = New System.Drawing.Size(22, 22)
        Me.BTNSymbol3.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.BTNSymbol3, "Define the third symbol: its date column, shape, text and note.")
        Me.BTNSymbol3.UseVisualStyleBackColor = False
        '
        'BTNSymbol1
        '
        Me.BTNSymbol1.AutoSize = True
        Me.BTNSymbol1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNSymbol1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BTNSymbol1.FlatAppearance.BorderSize = 0
        Me.BTNSymbol1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNSymbol1.ForeColor = System.Drawing.Color.Black
        Me.BTNSymbol1.Location = New System.Drawing.Point(60, 77)
        Me.BTNSymbol1.Name = "BTNSymbol1"
        Me.BTNSymbol1.Size = New System.Drawing.Size(22, 22)
        Me.BTNSymbol1.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.BTNSymbol1, "Define the first symbol: its date column, shape, text and note.")
        Me.BTNSymbol1.UseVisualStyleBackColor = False
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.White
        Me.Panel8.Controls.Add(Me.Label6)
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(979, 37)
        Me.Panel8.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(9, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(217, 21)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Design your own symbology"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.White
        Me.Panel9.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel9.Controls.Add(Me.WIZOKBUTTON)
        Me.Panel9.Location = New System.Drawing.Point(0, 447)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(979, 37)
        Me.Panel9.TabIndex = 2
        '
        'FormXLSCustomConstructs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(978, 483)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSCustomConstructs"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WIZOKBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents CBPercentCompleteField As ComboBox
    Friend WithEvents LabelPercentComplete As Label
    Friend WithEvents BTNBar6 As Button
    Friend WithEvents Label15 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents BTNBar5 As Button
    Friend WithEvents BTNBar4 As Button
    Friend WithEvents BTNBar3 As Button
    Friend WithEvents BTNBar2 As Button
    Friend WithEvents BTNBar1 As Button
    Friend WithEvents Label19 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Symbol6Type As Label
    Friend WithEvents Symbol6TypeLabel As Label
    Friend WithEvents Symbol6Note As Label
    Friend WithEvents Symbol6NoteLabel As Label
    Friend WithEvents Symbol6Text2 As Label
    Friend WithEvents Symbol6VerticalLevelLabel As Label
    Friend WithEvents Symbol6Text3 As Label
    Friend WithEvents Symbol6TextLabel As Label
    Friend WithEvents Symbol6Text1 As Label
    Friend WithEvents Symbol6DateLabel As Label
    Friend WithEvents DateField6 As Label
    Friend WithEvents Symbol6Level As Label
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Symbol5Type As Label
    Friend WithEvents Symbol5TypeLabel As Label
    Friend WithEvents Symbol5Note As Label
    Friend WithEvents Symbol5NoteLabel As Label
    Friend WithEvents Symbol5Text2 As Label
    Friend WithEvents Symbol5VerticalLevelLabel As Label
    Friend WithEvents Symbol5Text3 As Label
    Friend WithEvents Symbol5TextLabel As Label
    Friend WithEvents Symbol5Text1 As Label
    Friend WithEvents Symbol5DateLabel As Label
    Friend WithEvents DateField5 As Label
    Friend WithEvents Symbol5Level As Label
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Symbol7Type As Label
    Friend WithEvents Symbol7TypeLabel As Label
    Friend WithEvents Symbol7Note As Label
    Friend WithEvents Symbol7NoteLabel As Label
    Friend WithEvents Symbol7Text2 As Label
    Friend WithEvents Symbol7TextLabel As Label
    Friend WithEvents Symbol7Text3 As Label
    Friend WithEvents Symbol7VerticalLevelLabel As Label
    Friend WithEvents Symbol7Text1 As Label
    Friend WithEvents Symbol7DateLabel As Label
    Friend WithEvents DateField7 As Label
    Friend WithEvents Symbol7Level As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Symbol4Type As Label
    Friend WithEvents Symbol4TypeLabel As Label
    Friend WithEvents Symbol4Note As Label
    Friend WithEvents Symbol4NoteLabel As Label
    Friend WithEvents Symbol4Text2 As Label
    Friend WithEvents Symbol4VerticalLevelLabel As Label
    Friend WithEvents Symbol4Text3 As Label
    Friend WithEvents Symbol4TextLabel As Label
    Friend WithEvents Symbol4Text1 As Label
    Friend WithEvents Symbol4DateLabel As Label
    Friend WithEvents DateField4 As Label
    Friend WithEvents Symbol4Level As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Symbol3Type As Label
    Friend WithEvents Symbol3TypeLabel As Label
    Friend WithEvents Symbol3Note As Label
    Friend WithEvents Symbol3NoteLabel As Label
    Friend WithEvents Symbol3Text2 As Label
    Friend WithEvents Symbol3VerticalLevelLabel As Label
    Friend WithEvents Symbol3Text3 As Label
    Friend WithEvents Symbol3TextLabel As Label
    Friend WithEvents Symbol3Text1 As Label
    Friend WithEvents Symbol3DateLabel As Label
    Friend WithEvents DateField3 As Label
    Friend WithEvents Symbol3Level As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Symbol2Type As Label
    Friend WithEvents Symbol2TypeLabel As Label
    Friend WithEvents Symbol2Note As Label
    Friend WithEvents Symbol2NoteLabel As Label
    Friend WithEvents Symbol2Text2 As Label
    Friend WithEvents Symbol2VerticalLevelLabel As Label
    Friend WithEvents Symbol2Text3 As Label
    Friend WithEvents Symbol2Text1 As Label
    Friend WithEvents Symbol2TextLabel As Label
    Friend WithEvents Symbol2DateLabel As Label
    Friend WithEvents Symbol2Level As Label
    Friend WithEvents DateField2 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Symbol1Type As Label
    Friend WithEvents Symbol1Note As Label
    Friend WithEvents Symbol1TypeLabel As Label
    Friend WithEvents Symbol1NoteLabel As Label
    Friend WithEvents Symbol1Text2 As Label
    Friend WithEvents Symbol1Text3 As Label
    Friend WithEvents Symbol1Text1 As Label
    Friend WithEvents Symbol1TextLabel As Label
    Friend WithEvents Symbol1Level As Label
    Friend WithEvents DateField1 As Label
    Friend WithEvents Symbol1DateLabel As Label
    Friend WithEvents Symbol1VerticalLevelLabel As Label
    Friend WithEvents BTNSymbol7 As Button
    Friend WithEvents BTNSymbol6 As Button
    Friend WithEvents BTNSymbol5 As Button
    Friend WithEvents BTNSymbol2 As Button
    Friend WithEvents BTNSymbol4 As Button
    Friend WithEvents BTNSymbol3 As Button
    Friend WithEvents BTNSymbol1 As Button
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel9 As Panel
    Friend WithEvents ToolTip1 As ToolTip
End Class
