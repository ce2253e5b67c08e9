<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormCustomConstructsChooseBar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCustomConstructsChooseBar))
        Me.BTNBar1 = New System.Windows.Forms.Button()
        Me.noconnector = New System.Windows.Forms.PictureBox()
        Me.RBChooseConnector = New System.Windows.Forms.RadioButton()
        Me.RBNoConnector = New System.Windows.Forms.RadioButton()
        Me.UPDOWNToolbox1 = New System.Windows.Forms.NumericUpDown()
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.noconnector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UPDOWNToolbox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTNBar1
        '
        Me.BTNBar1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BTNBar1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNBar1.FlatAppearance.BorderSize = 0
        Me.BTNBar1.ForeColor = System.Drawing.Color.Black
        Me.BTNBar1.Location = New System.Drawing.Point(204, 96)
        Me.BTNBar1.Name = "BTNBar1"
        Me.BTNBar1.Size = New System.Drawing.Size(96, 23)
        Me.BTNBar1.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.BTNBar1, "The bar style currently chosen.")
        Me.BTNBar1.UseVisualStyleBackColor = True
        '
        'noconnector
        '
        Me.noconnector.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.noconnector.InitialImage = CType(resources.GetObject("noconnector.InitialImage"), System.Drawing.Image)
        Me.noconnector.Location = New System.Drawing.Point(129, 60)
        Me.noconnector.Name = "noconnector"
        Me.noconnector.Size = New System.Drawing.Size(117, 21)
        Me.noconnector.TabIndex = 1
        Me.noconnector.TabStop = False
        Me.noconnector.Visible = False
        '
        'RBChooseConnector
        '
        Me.RBChooseConnector.AutoSize = True
        Me.RBChooseConnector.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBChooseConnector.Location = New System.Drawing.Point(14, 96)
        Me.RBChooseConnector.Name = "RBChooseConnector"
        Me.RBChooseConnector.Size = New System.Drawing.Size(122, 19)
        Me.RBChooseConnector.TabIndex = 2
        Me.RBChooseConnector.TabStop = True
        Me.RBChooseConnector.Text = "Choose connector"
        Me.ToolTip1.SetToolTip(Me.RBChooseConnector, "Draw a bar between this symbol and the next, using the toolbox row below.")
        Me.RBChooseConnector.UseVisualStyleBackColor = True
        '
        'RBNoConnector
        '
        Me.RBNoConnector.AutoSize = True
        Me.RBNoConnector.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBNoConnector.Location = New System.Drawing.Point(14, 60)
        Me.RBNoConnector.Name = "RBNoConnector"
        Me.RBNoConnector.Size = New System.Drawing.Size(98, 19)
        Me.RBNoConnector.TabIndex = 0
        Me.RBNoConnector.TabStop = True
        Me.RBNoConnector.Text = "No connector"
        Me.ToolTip1.SetToolTip(Me.RBNoConnector, "Draw no bar between this symbol and the next.")
        Me.RBNoConnector.UseVisualStyleBackColor = True
        '
        'UPDOWNToolbox1
        '
        Me.UPDOWNToolbox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.UPDOWNToolbox1.Location = New System.Drawing.Point(142, 96)
        Me.UPDOWNToolbox1.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.UPDOWNToolbox1.Name = "UPDOWNToolbox1"
        Me.UPDOWNToolbox1.Size = New System.Drawing.Size(47, 23)
        Me.UPDOWNToolbox1.TabIndex = 3
        Me.UPDOWNToolbox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.UPDOWNToolbox1, "The toolbox row whose bar style and color this bar is drawn with.")
        Me.UPDOWNToolbox1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(213, 5)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 6
        Me.WIZFINISHBUTTON.Text = "ok"
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Keep this bar's settings and go back.")
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(8, 5)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 5
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Location = New System.Drawing.Point(1, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(310, 37)
        Me.Panel1.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(9, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 21)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Pick a bar"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(1, 148)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(310, 37)
        Me.Panel2.TabIndex = 8
        '
        'FormCustomConstructsChooseBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(312, 186)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BTNBar1)
        Me.Controls.Add(Me.RBChooseConnector)
        Me.Controls.Add(Me.noconnector)
        Me.Controls.Add(Me.RBNoConnector)
        Me.Controls.Add(Me.UPDOWNToolbox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCustomConstructsChooseBar"
        Me.TopMost = True
        CType(Me.noconnector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UPDOWNToolbox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RBChooseConnector As RadioButton
    Friend WithEvents RBNoConnector As RadioButton
    Friend WithEvents UPDOWNToolbox1 As NumericUpDown
    Friend WithEvents noconnector As PictureBox
    Friend WithEvents BTNBar1 As Button
    Friend WithEvents WIZFINISHBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
End Class
