<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSLinkRows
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSLinkRows))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CardHeading = New System.Windows.Forms.Label()
        Me.LBL_Where = New System.Windows.Forms.Label()
        Me.GRPFields = New System.Windows.Forms.Panel()
        Me.LBL_UID = New System.Windows.Forms.Label()
        Me.CB_UniqueID = New System.Windows.Forms.ComboBox()
        Me.BTN_AutoDetect = New System.Windows.Forms.Button()
        Me.LBL_Date = New System.Windows.Forms.Label()
        Me.CB_DateField = New System.Windows.Forms.ComboBox()
        Me.GRPPlace = New System.Windows.Forms.Panel()
        Me.RBAddOnRow = New System.Windows.Forms.RadioButton()
        Me.RBInsertRows = New System.Windows.Forms.RadioButton()
        Me.CHK_TagRows = New System.Windows.Forms.CheckBox()
        Me.RBStandard = New System.Windows.Forms.RadioButton()
        Me.RBCustom = New System.Windows.Forms.RadioButton()
        Me.BTN_Customize = New System.Windows.Forms.Button()
        Me.GRPSym = New System.Windows.Forms.Panel()
        Me.LBL_Symbol = New System.Windows.Forms.Label()
        Me.CB_Symbol = New System.Windows.Forms.ComboBox()
        Me.LBL_Text = New System.Windows.Forms.Label()
        Me.CB_TextField = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.GRPFields.SuspendLayout()
        Me.GRPPlace.SuspendLayout()
        Me.GRPSym.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CardHeading
        '
        Me.CardHeading.AutoSize = True
        Me.CardHeading.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.CardHeading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.CardHeading.Location = New System.Drawing.Point(30, 26)
        Me.CardHeading.Name = "CardHeading"
        Me.CardHeading.Size = New System.Drawing.Size(299, 30)
        Me.CardHeading.TabIndex = 990
        Me.CardHeading.Text = "Link Excel rows to the chart"
        '
        'LBL_Where
        '
        Me.LBL_Where.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LBL_Where.ForeColor = System.Drawing.Color.Black
        Me.LBL_Where.Location = New System.Drawing.Point(34, 82)
        Me.LBL_Where.Name = "LBL_Where"
        Me.LBL_Where.Size = New System.Drawing.Size(492, 24)
        Me.LBL_Where.TabIndex = 0
        '
        'GRPFields
        '
        Me.GRPFields.BackColor = System.Drawing.Color.Transparent
        Me.GRPFields.Controls.Add(Me.LBL_UID)
        Me.GRPFields.Controls.Add(Me.CB_UniqueID)
        Me.GRPFields.Controls.Add(Me.BTN_AutoDetect)
        Me.GRPFields.Location = New System.Drawing.Point(34, 112)
        Me.GRPFields.Name = "GRPFields"
        Me.GRPFields.Size = New System.Drawing.Size(492, 68)
        Me.GRPFields.TabIndex = 1
        '
        'LBL_UID
        '
        Me.LBL_UID.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LBL_UID.Location = New System.Drawing.Point(0, 4)
        Me.LBL_UID.Name = "LBL_UID"
        Me.LBL_UID.Size = New System.Drawing.Size(160, 23)
        Me.LBL_UID.TabIndex = 0
        Me.LBL_UID.Text = "Unique ID column:"
        Me.LBL_UID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CB_UniqueID
        '
        Me.CB_UniqueID.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.CB_UniqueID.FormattingEnabled = True
        Me.CB_UniqueID.Location = New System.Drawing.Point(170, 3)
        Me.CB_UniqueID.Name = "CB_UniqueID"
        Me.CB_UniqueID.Size = New System.Drawing.Size(300, 25)
        Me.CB_UniqueID.TabIndex = 1
        '
        'BTN_AutoDetect
        '
        Me.BTN_AutoDetect.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_AutoDetect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_AutoDetect.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTN_AutoDetect.ForeColor = System.Drawing.Color.Black
        Me.BTN_AutoDetect.Location = New System.Drawing.Point(170, 36)
        Me.BTN_AutoDetect.Name = "BTN_AutoDetect"
        Me.BTN_AutoDetect.Size = New System.Drawing.Size(150, 26)
        Me.BTN_AutoDetect.TabIndex = 4
        Me.BTN_AutoDetect.Text = "Map fields..."
        Me.BTN_AutoDetect.UseVisualStyleBackColor = False
        '
        'LBL_Date
        '
        Me.LBL_Date.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LBL_Date.Location = New System.Drawing.Point(6, 30)
        Me.LBL_Date.Name = "LBL_Date"
        Me.LBL_Date.Size = New System.Drawing.Size(83, 23)
        Me.LBL_Date.TabIndex = 2
        Me.LBL_Date.Text = "Date field:"
        Me.LBL_Date.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CB_DateField
        '
        Me.CB_DateField.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.CB_DateField.FormattingEnabled = True
        Me.CB_DateField.Location = New System.Drawing.Point(20, 58)
        Me.CB_DateField.Name = "CB_DateField"
        Me.CB_DateField.Size = New System.Drawing.Size(170, 25)
        Me.CB_DateField.TabIndex = 3
        '
        'GRPPlace
        '
        Me.GRPPlace.BackColor = System.Drawing.Color.Transparent
        Me.GRPPlace.Controls.Add(Me.RBAddOnRow)
        Me.GRPPlace.Controls.Add(Me.RBInsertRows)
        Me.GRPPlace.Controls.Add(Me.CHK_TagRows)
        Me.GRPPlace.Location = New System.Drawing.Point(34, 188)
        Me.GRPPlace.Name = "GRPPlace"
        Me.GRPPlace.Size = New System.Drawing.Size(492, 90)
        Me.GRPPlace.TabIndex = 2
        '
        'RBAddOnRow
        '
        Me.RBAddOnRow.AutoSize = True
        Me.RBAddOnRow.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.RBAddOnRow.Location = New System.Drawing.Point(10, 4)
        Me.RBAddOnRow.Name = "RBAddOnRow"
        Me.RBAddOnRow.Size = New System.Drawing.Size(210, 23)
        Me.RBAddOnRow.TabIndex = 0
        Me.RBAddOnRow.TabStop = True
        Me.RBAddOnRow.Text = "Add all of them onto that row"
        Me.RBAddOnRow.UseVisualStyleBackColor = True
        '
        'RBInsertRows
        '
        Me.RBInsertRows.AutoSize = True
        Me.RBInsertRows.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.RBInsertRows.Location = New System.Drawing.Point(10, 32)
        Me.RBInsertRows.Name = "RBInsertRows"
        Me.RBInsertRows.Size = New System.Drawing.Size(295, 23)
        Me.RBInsertRows.TabIndex = 1
        Me.RBInsertRows.TabStop = True
        Me.RBInsertRows.Text = "Insert a new row above it for each Excel row"
        Me.RBInsertRows.UseVisualStyleBackColor = True
        '
        'CHK_TagRows
        '
        Me.CHK_TagRows.AutoSize = True
        Me.CHK_TagRows.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.CHK_TagRows.Location = New System.Drawing.Point(10, 62)
        Me.CHK_TagRows.Name = "CHK_TagRows"
        Me.CHK_TagRows.Size = New System.Drawing.Size(252, 23)
        Me.CHK_TagRows.TabIndex = 2
        Me.CHK_TagRows.Text = "Tag the task rows with the unique ID"
        Me.CHK_TagRows.UseVisualStyleBackColor = True
        '
        'RBStandard
        '
        Me.RBStandard.AutoSize = True
        Me.RBStandard.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.RBStandard.Location = New System.Drawing.Point(10, 4)
        Me.RBStandard.Name = "RBStandard"
        Me.RBStandard.Size = New System.Drawing.Size(126, 23)
        Me.RBStandard.TabIndex = 0
        Me.RBStandard.TabStop = True
        Me.RBStandard.Text = "Single milestone"
        Me.RBStandard.UseVisualStyleBackColor = True
        '
        'RBCustom
        '
        Me.RBCustom.AutoSize = True
        Me.RBCustom.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.RBCustom.Location = New System.Drawing.Point(10, 106)
        Me.RBCustom.Name = "RBCustom"
        Me.RBCustom.Size = New System.Drawing.Size(146, 23)
        Me.RBCustom.TabIndex = 8
        Me.RBCustom.TabStop = True
        Me.RBCustom.Text = "Custom symbology"
        Me.RBCustom.UseVisualStyleBackColor = True
        '
        'BTN_Customize
        '
        Me.BTN_Customize.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Customize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Customize.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BTN_Customize.ForeColor = System.Drawing.Color.Black
        Me.BTN_Customize.Location = New System.Drawing.Point(170, 104)
        Me.BTN_Customize.Name = "BTN_Customize"
        Me.BTN_Customize.Size = New System.Drawing.Size(170, 26)
        Me.BTN_Customize.TabIndex = 9
        Me.BTN_Customize.Text = "Customize symbology..."
        Me.BTN_Customize.UseVisualStyleBackColor = False
        '
        'GRPSym
        '
        Me.GRPSym.BackColor = System.Drawing.Color.Transparent
        Me.GRPSym.Controls.Add(Me.RBStandard)
        Me.GRPSym.Controls.Add(Me.RBCustom)
        Me.GRPSym.Controls.Add(Me.BTN_Customize)
        Me.GRPSym.Controls.Add(Me.LBL_Date)
        Me.GRPSym.Controls.Add(Me.CB_DateField)
        Me.GRPSym.Controls.Add(Me.LBL_Symbol)
        Me.GRPSym.Controls.Add(Me.CB_Symbol)
        Me.GRPSym.Controls.Add(Me.LBL_Text)
        Me.GRPSym.Controls.Add(Me.CB_TextField)
        Me.GRPSym.Location = New System.Drawing.Point(34, 284)
        Me.GRPSym.Name = "GRPSym"
        Me.GRPSym.Size = New System.Drawing.Size(492, 138)
        Me.GRPSym.TabIndex = 3
        '
        'LBL_Symbol
        '
        Me.LBL_Symbol.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LBL_Symbol.Location = New System.Drawing.Point(150, 30)
        Me.LBL_Symbol.Name = "LBL_Symbol"
        Me.LBL_Symbol.Size = New System.Drawing.Size(100, 23)
        Me.LBL_Symbol.TabIndex = 4
        Me.LBL_Symbol.Text = "Symbol:"
        Me.LBL_Symbol.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CB_Symbol
        '
        Me.CB_Symbol.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CB_Symbol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Symbol.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.CB_Symbol.FormattingEnabled = True
        Me.CB_Symbol.ItemHeight = 26
        Me.CB_Symbol.Location = New System.Drawing.Point(256, 25)
        Me.CB_Symbol.Name = "CB_Symbol"
        Me.CB_Symbol.Size = New System.Drawing.Size(110, 32)
        Me.CB_Symbol.TabIndex = 5
        '
        'LBL_Text
        '
        Me.LBL_Text.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LBL_Text.Location = New System.Drawing.Point(150, 59)
        Me.LBL_Text.Name = "LBL_Text"
        Me.LBL_Text.Size = New System.Drawing.Size(100, 23)
        Me.LBL_Text.TabIndex = 6
        Me.LBL_Text.Text = "Text:"
        Me.LBL_Text.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CB_TextField
        '
        Me.CB_TextField.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.CB_TextField.FormattingEnabled = True
        Me.CB_TextField.Location = New System.Drawing.Point(256, 58)
        Me.CB_TextField.Name = "CB_TextField"
        Me.CB_TextField.Size = New System.Drawing.Size(230, 25)
        Me.CB_TextField.TabIndex = 7
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 434)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(560, 40)
        Me.Panel2.TabIndex = 4
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(464, 2)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 1
        Me.WIZFINISHBUTTON.Text = "link"
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(8, 2)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 0
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'FormXLSLinkRows
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(560, 474)
        Me.Controls.Add(Me.CardHeading)
        Me.Controls.Add(Me.LBL_Where)
        Me.Controls.Add(Me.GRPFields)
        Me.Controls.Add(Me.GRPPlace)
        Me.Controls.Add(Me.GRPSym)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSLinkRows"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Link Excel rows to the chart"
        Me.TopMost = True
        Me.GRPFields.ResumeLayout(False)
        Me.GRPPlace.ResumeLayout(False)
        Me.GRPPlace.PerformLayout()
        Me.GRPSym.ResumeLayout(False)
        Me.GRPSym.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CardHeading As System.Windows.Forms.Label
    Friend WithEvents LBL_Where As System.Windows.Forms.Label
    Friend WithEvents GRPFields As System.Windows.Forms.Panel
    Friend WithEvents LBL_UID As System.Windows.Forms.Label
    Friend WithEvents CB_UniqueID As System.Windows.Forms.ComboBox
    Friend WithEvents LBL_Date As System.Windows.Forms.Label
    Friend WithEvents CB_DateField As System.Windows.Forms.ComboBox
    Friend WithEvents BTN_AutoDetect As System.Windows.Forms.Button
    Friend WithEvents GRPPlace As System.Windows.Forms.Panel
    Friend WithEvents RBAddOnRow As System.Windows.Forms.RadioButton
    Friend WithEvents RBInsertRows As System.Windows.Forms.RadioButton
    Friend WithEvents CHK_TagRows As System.Windows.Forms.CheckBox
    Friend WithEvents RBStandard As System.Windows.Forms.RadioButton
    Friend WithEvents RBCustom As System.Windows.Forms.RadioButton
    Friend WithEvents BTN_Customize As System.Windows.Forms.Button
    Friend WithEvents GRPSym As System.Windows.Forms.Panel
    Friend WithEvents LBL_Symbol As System.Windows.Forms.Label
    Friend WithEvents CB_Symbol As System.Windows.Forms.ComboBox
    Friend WithEvents LBL_Text As System.Windows.Forms.Label
    Friend WithEvents CB_TextField As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents WIZFINISHBUTTON As System.Windows.Forms.Button
    Friend WithEvents WIZCANCELBUTTON As System.Windows.Forms.Button
End Class
