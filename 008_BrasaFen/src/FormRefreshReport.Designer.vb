<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRefreshReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRefreshReport))
        Me.RefreshReportRTB = New System.Windows.Forms.RichTextBox()
        Me.BTNOK = New System.Windows.Forms.Button()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'RefreshReportRTB
        '
        Me.RefreshReportRTB.BackColor = System.Drawing.Color.White
        Me.RefreshReportRTB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RefreshReportRTB.Cursor = System.Windows.Forms.Cursors.Default
        Me.RefreshReportRTB.DetectUrls = False
        Me.RefreshReportRTB.Location = New System.Drawing.Point(4, 54)
        Me.RefreshReportRTB.Name = "RefreshReportRTB"
        Me.RefreshReportRTB.Size = New System.Drawing.Size(621, 491)
        Me.RefreshReportRTB.TabIndex = 6
        Me.RefreshReportRTB.Text = ""
        '
        'BTNOK
        '
        Me.BTNOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BTNOK.Location = New System.Drawing.Point(269, 12)
        Me.BTNOK.Name = "BTNOK"
        Me.BTNOK.Size = New System.Drawing.Size(64, 24)
        Me.BTNOK.TabIndex = 8
        Me.BTNOK.Text = "OK"
        Me.BTNOK.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(433, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Report is on the clipboard"
        '
        'FormRefreshReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(637, 557)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BTNOK)
        Me.Controls.Add(Me.RefreshReportRTB)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormRefreshReport"
        Me.Text = "Refresh Report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RefreshReportRTB As System.Windows.Forms.RichTextBox
    Friend WithEvents BTNOK As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
