Imports System

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormRefreshReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
                If printFont IsNot Nothing Then
                    printFont.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRefreshReport))
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.RefreshReportRTB = New System.Windows.Forms.RichTextBox()
        Me.BTNOK = New System.Windows.Forms.Button()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ReportLine2 = New System.Windows.Forms.Label()
        Me.ReportLine3 = New System.Windows.Forms.Label()
        Me.ReportLine1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LBLHeading = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'RefreshReportRTB
        '
        Me.RefreshReportRTB.BackColor = System.Drawing.Color.White
        Me.RefreshReportRTB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RefreshReportRTB.Cursor = System.Windows.Forms.Cursors.Default
        Me.RefreshReportRTB.DetectUrls = False
        Me.RefreshReportRTB.Location = New System.Drawing.Point(14, 44)
        Me.RefreshReportRTB.Name = "RefreshReportRTB"
        Me.RefreshReportRTB.Size = New System.Drawing.Size(612, 426)
        Me.RefreshReportRTB.TabIndex = 1
        Me.RefreshReportRTB.Text = ""
        '
        'BTNOK
        '
        Me.BTNOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTNOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTNOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNOK.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNOK.ForeColor = System.Drawing.Color.Black
        Me.BTNOK.Location = New System.Drawing.Point(538, 556)
        Me.BTNOK.Name = "BTNOK"
        Me.BTNOK.Size = New System.Drawing.Size(88, 29)
        Me.BTNOK.TabIndex = 6
        Me.BTNOK.Text = "close"
        Me.ToolTip1.SetToolTip(Me.BTNOK, "Close this report.")
        Me.BTNOK.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(14, 556)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(190, 29)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "print to default printer"
        Me.ToolTip1.SetToolTip(Me.Button1, "Print this report to the default printer.")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'ReportLine2
        '
        Me.ReportLine2.AutoSize = True
        Me.ReportLine2.Location = New System.Drawing.Point(14, 498)
        Me.ReportLine2.Name = "ReportLine2"
        Me.ReportLine2.Size = New System.Drawing.Size(68, 15)
        Me.ReportLine2.TabIndex = 3
        Me.ReportLine2.Text = "report line 2"
        '
        'ReportLine3
        '
        Me.ReportLine3.AutoSize = True
        Me.ReportLine3.Location = New System.Drawing.Point(14, 516)
        Me.ReportLine3.Name = "ReportLine3"
        Me.ReportLine3.Size = New System.Drawing.Size(68, 15)
        Me.ReportLine3.TabIndex = 4
        Me.ReportLine3.Text = "report line 3"
        '
        'ReportLine1
        '
        Me.ReportLine1.AutoSize = True
        Me.ReportLine1.Location = New System.Drawing.Point(14, 480)
        Me.ReportLine1.Name = "ReportLine1"
        Me.ReportLine1.Size = New System.Drawing.Size(68, 15)
        Me.ReportLine1.TabIndex = 2
        Me.ReportLine1.Text = "report line 1"
        '
        'LBLHeading
        '
        Me.LBLHeading.AutoSize = True
        Me.LBLHeading.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LBLHeading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.LBLHeading.Location = New System.Drawing.Point(12, 10)
        Me.LBLHeading.Name = "LBLHeading"
        Me.LBLHeading.Size = New System.Drawing.Size(123, 21)
        Me.LBLHeading.TabIndex = 0
        Me.LBLHeading.Text = "Refresh Report"
        '
        'FormRefreshReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.BTNOK
        Me.ClientSize = New System.Drawing.Size(640, 600)
        Me.Controls.Add(Me.LBLHeading)
        Me.Controls.Add(Me.ReportLine1)
        Me.Controls.Add(Me.ReportLine3)
        Me.Controls.Add(Me.ReportLine2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.RefreshReportRTB)
        Me.Controls.Add(Me.BTNOK)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRefreshReport"
        Me.Text = "Refresh Report"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents RefreshReportRTB As System.Windows.Forms.RichTextBox
    Friend WithEvents BTNOK As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As Drawing.Printing.PrintDocument
    Friend WithEvents Button1 As Button
    Friend WithEvents ReportLine2 As Label
    Friend WithEvents ReportLine3 As Label
    Friend WithEvents ReportLine1 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents LBLHeading As Label
End Class
