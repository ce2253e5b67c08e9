<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizardChartTypesoptions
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizardChartTypesoptions))
    Me.CBEV = New System.Windows.Forms.ComboBox()
    Me.RBEVPBdatefieldforstatus = New System.Windows.Forms.RadioButton()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.rbnumber = New System.Windows.Forms.RadioButton()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.SuspendLayout()
    '
    'CBEV
    '
    Me.CBEV.BackColor = System.Drawing.SystemColors.Window
    Me.CBEV.Cursor = System.Windows.Forms.Cursors.Default
    Me.CBEV.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CBEV.ForeColor = System.Drawing.SystemColors.WindowText
    Me.CBEV.Location = New System.Drawing.Point(25, 98)
    Me.CBEV.Name = "CBEV"
    Me.CBEV.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.CBEV.Size = New System.Drawing.Size(249, 25)
    Me.CBEV.TabIndex = 2
    Me.CBEV.Text = "none"
    Me.ToolTip1.SetToolTip(Me.CBEV, "The field holding the value each task's status is judged on.")
    '
    'RBEVPBdatefieldforstatus
    '
    Me.RBEVPBdatefieldforstatus.BackColor = System.Drawing.Color.Transparent
    Me.RBEVPBdatefieldforstatus.Cursor = System.Windows.Forms.Cursors.Default
    Me.RBEVPBdatefieldforstatus.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.RBEVPBdatefieldforstatus.ForeColor = System.Drawing.SystemColors.ControlText
    Me.RBEVPBdatefieldforstatus.Location = New System.Drawing.Point(25, 23)
    Me.RBEVPBdatefieldforstatus.Name = "RBEVPBdatefieldforstatus"
    Me.RBEVPBdatefieldforstatus.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.RBEVPBdatefieldforstatus.Size = New System.Drawing.Size(153, 21)
    Me.RBEVPBdatefieldforstatus.TabIndex = 0
    Me.RBEVPBdatefieldforstatus.Text = "Date field for status"
    Me.ToolTip1.SetToolTip(Me.RBEVPBdatefieldforstatus, "Judge each task's status on a date field.")
    Me.RBEVPBdatefieldforstatus.UseVisualStyleBackColor = False
    '
    'Button1
    '
    Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
    Me.Button1.FlatAppearance.BorderSize = 0
    Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Button1.Font = New System.Drawing.Font("Calibri", 13.0!)
    Me.Button1.Location = New System.Drawing.Point(103, 176)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(75, 32)
    Me.Button1.TabIndex = 3
    Me.Button1.Text = "ok"
    Me.ToolTip1.SetToolTip(Me.Button1, "Keep these options and go back.")
    Me.Button1.UseVisualStyleBackColor = False
    '
    'rbnumber
    '
    Me.rbnumber.AutoSize = True
    Me.rbnumber.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rbnumber.Location = New System.Drawing.Point(25, 51)
    Me.rbnumber.Name = "rbnumber"
    Me.rbnumber.Size = New System.Drawing.Size(162, 21)
    Me.rbnumber.TabIndex = 1
    Me.rbnumber.TabStop = True
    Me.rbnumber.Text = "Number field for status"
    Me.ToolTip1.SetToolTip(Me.rbnumber, "Judge each task's status on a number field.")
    Me.rbnumber.UseVisualStyleBackColor = True
    '
    'FormWizardChartTypesoptions
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.AutoScroll = True
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(251, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(286, 220)
    Me.Controls.Add(Me.rbnumber)
    Me.Controls.Add(Me.Button1)
    Me.Controls.Add(Me.CBEV)
    Me.Controls.Add(Me.RBEVPBdatefieldforstatus)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FormWizardChartTypesoptions"
    Me.Text = "Choose a field"
    Me.TopMost = True
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Public WithEvents CBEV As ComboBox
  Public WithEvents RBEVPBdatefieldforstatus As RadioButton
  Friend WithEvents Button1 As Button
  Friend WithEvents rbnumber As RadioButton
  Friend WithEvents ToolTip1 As ToolTip
End Class
