<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSLinkSymbol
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
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FormXLSLinkSymbol))
        ToolTip1 = New ToolTip(components)
        CardHeading = New Label()
        LBL_Where = New Label()
        GRPFields = New Panel()
        LBL_UID = New Label()
        CB_UniqueID = New ComboBox()
        LBL_Date = New Label()
        CB_DateField = New ComboBox()
        BTN_AutoDetect = New Button()
        GRPWhat = New Panel()
        CHK_UpdateDate = New CheckBox()
        CHK_UpdateText = New CheckBox()
        Panel2 = New Panel()
        WIZFINISHBUTTON = New Button()
        WIZCANCELBUTTON = New Button()
        GRPFields.SuspendLayout()
        GRPWhat.SuspendLayout()
        Panel2.SuspendLayout()
        SuspendLayout()
        ' 
        ' CardHeading
        ' 
        CardHeading.AutoSize = True
        CardHeading.Font = New Drawing.Font("Segoe UI", 16F, Drawing.FontStyle.Bold)
        CardHeading.ForeColor = Drawing.Color.FromArgb(CByte(0), CByte(120), CByte(215))
        CardHeading.Location = New Drawing.Point(30, 26)
        CardHeading.Name = "CardHeading"
        CardHeading.Size = New Drawing.Size(318, 30)
        CardHeading.TabIndex = 990
        CardHeading.Text = "Link a symbol to an Excel row"
        ' 
        ' LBL_Where
        ' 
        LBL_Where.Font = New Drawing.Font("Segoe UI", 10F)
        LBL_Where.ForeColor = Drawing.Color.Black
        LBL_Where.Location = New Drawing.Point(34, 82)
        LBL_Where.Name = "LBL_Where"
        LBL_Where.Size = New Drawing.Size(492, 44)
        LBL_Where.TabIndex = 0
        ' 
        ' GRPFields
        ' 
        GRPFields.BackColor = Drawing.Color.Transparent
        GRPFields.Controls.Add(LBL_UID)
        GRPFields.Controls.Add(CB_UniqueID)
        GRPFields.Controls.Add(LBL_Date)
        GRPFields.Controls.Add(CB_DateField)
        GRPFields.Controls.Add(BTN_AutoDetect)
        GRPFields.Location = New Drawing.Point(34, 132)
        GRPFields.Name = "GRPFields"
        GRPFields.Size = New Drawing.Size(492, 100)
        GRPFields.TabIndex = 1
        ' 
        ' LBL_UID
        ' 
        LBL_UID.Font = New Drawing.Font("Segoe UI", 10F)
        LBL_UID.Location = New Drawing.Point(0, 4)
        LBL_UID.Name = "LBL_UID"
        LBL_UID.Size = New Drawing.Size(160, 23)
        LBL_UID.TabIndex = 0
        LBL_UID.Text = "Unique ID column:"
        LBL_UID.TextAlign = Drawing.ContentAlignment.MiddleRight
        ' 
        ' CB_UniqueID
        ' 
        CB_UniqueID.Font = New Drawing.Font("Segoe UI", 10F)
        CB_UniqueID.FormattingEnabled = True
        CB_UniqueID.Location = New Drawing.Point(170, 3)
        CB_UniqueID.Name = "CB_UniqueID"
        CB_UniqueID.Size = New Drawing.Size(300, 25)
        CB_UniqueID.TabIndex = 1
        ' 
        ' LBL_Date
        ' 
        LBL_Date.Font = New Drawing.Font("Segoe UI", 10F)
        LBL_Date.Location = New Drawing.Point(0, 36)
        LBL_Date.Name = "LBL_Date"
        LBL_Date.Size = New Drawing.Size(160, 23)
        LBL_Date.TabIndex = 2
        LBL_Date.Text = "Date column:"
        LBL_Date.TextAlign = Drawing.ContentAlignment.MiddleRight
        ' 
        ' CB_DateField
        ' 
        CB_DateField.Font = New Drawing.Font("Segoe UI", 10F)
        CB_DateField.FormattingEnabled = True
        CB_DateField.Location = New Drawing.Point(170, 35)
        CB_DateField.Name = "CB_DateField"
        CB_DateField.Size = New Drawing.Size(300, 25)
        CB_DateField.TabIndex = 3
        ' 
        ' BTN_AutoDetect
        ' 
        BTN_AutoDetect.BackColor = Drawing.Color.FromArgb(CByte(232), CByte(232), CByte(232))
        BTN_AutoDetect.FlatStyle = FlatStyle.Flat
        BTN_AutoDetect.Font = New Drawing.Font("Segoe UI", 9F)
        BTN_AutoDetect.ForeColor = Drawing.Color.Black
        BTN_AutoDetect.Location = New Drawing.Point(170, 68)
        BTN_AutoDetect.Name = "BTN_AutoDetect"
        BTN_AutoDetect.Size = New Drawing.Size(150, 26)
        BTN_AutoDetect.TabIndex = 4
        BTN_AutoDetect.Text = "Map fields..."
        BTN_AutoDetect.UseVisualStyleBackColor = False
        ' 
        ' GRPWhat
        ' 
        GRPWhat.BackColor = Drawing.Color.Transparent
        GRPWhat.Controls.Add(CHK_UpdateDate)
        GRPWhat.Controls.Add(CHK_UpdateText)
        GRPWhat.Location = New Drawing.Point(34, 240)
        GRPWhat.Name = "GRPWhat"
        GRPWhat.Size = New Drawing.Size(492, 60)
        GRPWhat.TabIndex = 2
        ' 
        ' CHK_UpdateDate
        ' 
        CHK_UpdateDate.AutoSize = True
        CHK_UpdateDate.Font = New Drawing.Font("Segoe UI", 10F)
        CHK_UpdateDate.Location = New Drawing.Point(10, 4)
        CHK_UpdateDate.Name = "CHK_UpdateDate"
        CHK_UpdateDate.Size = New Drawing.Size(242, 23)
        CHK_UpdateDate.TabIndex = 0
        CHK_UpdateDate.Text = "Move the symbol to that date now"
        CHK_UpdateDate.UseVisualStyleBackColor = True
        ' 
        ' CHK_UpdateText
        ' 
        CHK_UpdateText.AutoSize = True
        CHK_UpdateText.Font = New Drawing.Font("Segoe UI", 10F)
        CHK_UpdateText.Location = New Drawing.Point(10, 32)
        CHK_UpdateText.Name = "CHK_UpdateText"
        CHK_UpdateText.Size = New Drawing.Size(317, 23)
        CHK_UpdateText.TabIndex = 1
        CHK_UpdateText.Text = "Put the row's text and note on the symbol now"
        CHK_UpdateText.UseVisualStyleBackColor = True
        ' 
        ' Panel2
        ' 
        Panel2.BackColor = Drawing.Color.White
        Panel2.Controls.Add(WIZFINISHBUTTON)
        Panel2.Controls.Add(WIZCANCELBUTTON)
        Panel2.Location = New Drawing.Point(0, 314)
        Panel2.Name = "Panel2"
        Panel2.Size = New Drawing.Size(560, 40)
        Panel2.TabIndex = 3
        ' 
        ' WIZFINISHBUTTON
        ' 
        WIZFINISHBUTTON.BackColor = Drawing.Color.FromArgb(CByte(232), CByte(232), CByte(232))
        WIZFINISHBUTTON.FlatAppearance.BorderColor = Drawing.Color.FromArgb(CByte(200), CByte(200), CByte(200))
        WIZFINISHBUTTON.FlatStyle = FlatStyle.Flat
        WIZFINISHBUTTON.Font = New Drawing.Font("Calibri", 11.25F)
        WIZFINISHBUTTON.ForeColor = Drawing.Color.Black
        WIZFINISHBUTTON.Location = New Drawing.Point(464, 2)
        WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        WIZFINISHBUTTON.Size = New Drawing.Size(88, 29)
        WIZFINISHBUTTON.TabIndex = 1
        WIZFINISHBUTTON.Text = "link"
        WIZFINISHBUTTON.UseVisualStyleBackColor = False
        ' 
        ' WIZCANCELBUTTON
        ' 
        WIZCANCELBUTTON.BackColor = Drawing.Color.FromArgb(CByte(232), CByte(232), CByte(232))
        WIZCANCELBUTTON.FlatAppearance.BorderColor = Drawing.Color.FromArgb(CByte(200), CByte(200), CByte(200))
        WIZCANCELBUTTON.FlatStyle = FlatStyle.Flat
        WIZCANCELBUTTON.Font = New Drawing.Font("Calibri", 11.25F)
        WIZCANCELBUTTON.ForeColor = Drawing.Color.Black
        WIZCANCELBUTTON.Location = New Drawing.Point(8, 2)
        WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        WIZCANCELBUTTON.Size = New Drawing.Size(88, 29)
        WIZCANCELBUTTON.TabIndex = 0
        WIZCANCELBUTTON.Text = "cancel"
        WIZCANCELBUTTON.UseVisualStyleBackColor = False
        ' 
        ' FormXLSLinkSymbol
        ' 
        AutoScaleDimensions = New Drawing.SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        BackColor = Drawing.Color.White
        ClientSize = New Drawing.Size(560, 354)
        Controls.Add(CardHeading)
        Controls.Add(LBL_Where)
        Controls.Add(GRPFields)
        Controls.Add(GRPWhat)
        Controls.Add(Panel2)
        FormBorderStyle = FormBorderStyle.None
        Icon = CType(resources.GetObject("$this.Icon"), Drawing.Icon)
        MaximizeBox = False
        MinimizeBox = False
        Name = "FormXLSLinkSymbol"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Link a symbol to an Excel row"
        TopMost = True
        GRPFields.ResumeLayout(False)
        GRPWhat.ResumeLayout(False)
        GRPWhat.PerformLayout()
        Panel2.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents CardHeading As Label
    Friend WithEvents LBL_Where As Label
    Friend WithEvents GRPFields As Panel
    Friend WithEvents LBL_UID As Label
    Friend WithEvents CB_UniqueID As ComboBox
    Friend WithEvents LBL_Date As Label
    Friend WithEvents CB_DateField As ComboBox
    Friend WithEvents BTN_AutoDetect As Button
    Friend WithEvents GRPWhat As Panel
    Friend WithEvents CHK_UpdateDate As CheckBox
    Friend WithEvents CHK_UpdateText As CheckBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents WIZFINISHBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
End Class
