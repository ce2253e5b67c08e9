<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXLSCustomConstructsChooseBar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSCustomConstructsChooseBar))
        Me.WIZFINISHBUTTON = New System.Windows.Forms.Button()
        Me.WIZCANCELBUTTON = New System.Windows.Forms.Button()
        Me.BTNBar1 = New System.Windows.Forms.Button()
        Me.RBChooseConnector = New System.Windows.Forms.RadioButton()
        Me.noconnector = New System.Windows.Forms.PictureBox()
        Me.RBNoConnector = New System.Windows.Forms.RadioButton()
        Me.UPDOWNToolbox1 = New System.Windows.Forms.NumericUpDown()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.noconnector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UPDOWNToolbox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'WIZFINISHBUTTON
        '
        Me.WIZFINISHBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZFINISHBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZFINISHBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZFINISHBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZFINISHBUTTON.Location = New System.Drawing.Point(285, 1)
        Me.WIZFINISHBUTTON.Name = "WIZFINISHBUTTON"
        Me.WIZFINISHBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WIZFINISHBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZFINISHBUTTON.TabIndex = 1
        Me.WIZFINISHBUTTON.Text = "ok"
        Me.WIZFINISHBUTTON.UseVisualStyleBackColor = False
        '
        'WIZCANCELBUTTON
        '
        Me.WIZCANCELBUTTON.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.WIZCANCELBUTTON.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.WIZCANCELBUTTON.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WIZCANCELBUTTON.ForeColor = System.Drawing.Color.Black
        Me.WIZCANCELBUTTON.Location = New System.Drawing.Point(8, 1)
        Me.WIZCANCELBUTTON.Name = "WIZCANCELBUTTON"
        Me.WIZCANCELBUTTON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToolTip1.SetToolTip(Me.WIZCANCELBUTTON, "Close this window without keeping the changes.")
        Me.WIZCANCELBUTTON.Size = New System.Drawing.Size(88, 29)
        Me.WIZCANCELBUTTON.TabIndex = 0
        Me.WIZCANCELBUTTON.Text = "cancel"
        Me.WIZCANCELBUTTON.UseVisualStyleBackColor = False
        '
        'BTNBar1
        '
        Me.BTNBar1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BTNBar1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTNBar1.FlatAppearance.BorderSize = 0
        Me.BTNBar1.ForeColor = System.Drawing.Color.Black
        Me.BTNBar1.Location = New System.Drawing.Point(213, 66)
        Me.BTNBar1.Name = "BTNBar1"
        Me.BTNBar1.Size = New System.Drawing.Size(96, 23)
        Me.BTNBar1.TabIndex = 4
        Me.BTNBar1.UseVisualStyleBackColor = True
        '
        'RBChooseConnector
        '
        Me.RBChooseConnector.AutoSize = True
        Me.RBChooseConnector.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBChooseConnector.Location = New System.Drawing.Point(21, 66)
        Me.RBChooseConnector.Name = "RBChooseConnector"
        Me.RBChooseConnector.Size = New System.Drawing.Size(122, 19)
        Me.RBChooseConnector.TabIndex = 2
        Me.RBChooseConnector.TabStop = True
        Me.RBChooseConnector.Text = "Choose connector"
        Me.RBChooseConnector.UseVisualStyleBackColor = True
        '
        'noconnector
        '
        Me.noconnector.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.noconnector.InitialImage = CType(resources.GetObject("noconnector.InitialImage"), System.Drawing.Image)
        Me.noconnector.Location = New System.Drawing.Point(192, 30)
        Me.noconnector.Name = "noconnector"
        Me.noconnector.Size = New System.Drawing.Size(117, 21)
        Me.noconnector.TabIndex = 1
        Me.noconnector.TabStop = False
        Me.noconnector.Visible = False
        '
        'RBNoConnector
        '
        Me.RBNoConnector.AutoSize = True
        Me.RBNoConnector.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.RBNoConnector.Location = New System.Drawing.Point(21, 30)
        Me.RBNoConnector.Name = "RBNoConnector"
        Me.RBNoConnector.Size = New System.Drawing.Size(98, 19)
        Me.RBNoConnector.TabIndex = 0
        Me.RBNoConnector.TabStop = True
        Me.RBNoConnector.Text = "No connector"
        Me.RBNoConnector.UseVisualStyleBackColor = True
        '
        'UPDOWNToolbox1
        '
        Me.UPDOWNToolbox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.UPDOWNToolbox1.Location = New System.Drawing.Point(149, 66)
        Me.UPDOWNToolbox1.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.UPDOWNToolbox1.Name = "UPDOWNToolbox1"
        Me.UPDOWNToolbox1.Size = New System.Drawing.Size(47, 23)
        Me.UPDOWNToolbox1.TabIndex = 3
        Me.UPDOWNToolbox1.TabStop = False
        Me.UPDOWNToolbox1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(382, 37)
        Me.Panel1.TabIndex = 0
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
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.RBNoConnector)
        Me.GroupBox1.Controls.Add(Me.UPDOWNToolbox1)
        Me.GroupBox1.Controls.Add(Me.noconnector)
        Me.GroupBox1.Controls.Add(Me.RBChooseConnector)
        Me.GroupBox1.Controls.Add(Me.BTNBar1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(359, 131)
        Me.GroupBox1.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.WIZCANCELBUTTON)
        Me.Panel2.Controls.Add(Me.WIZFINISHBUTTON)
        Me.Panel2.Location = New System.Drawing.Point(0, 180)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(382, 37)
        Me.Panel2.TabIndex = 2
        '
        'FormXLSCustomConstructsChooseBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(382, 217)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormXLSCustomConstructsChooseBar"
        CType(Me.noconnector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UPDOWNToolbox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ToolTip1.SetToolTip(Me.WIZFINISHBUTTON, "Keep this bar's settings and go back.")
        Me.ToolTip1.SetToolTip(Me.RBNoConnector, "Draw no bar between this symbol and the next.")
        Me.ToolTip1.SetToolTip(Me.RBChooseConnector, "Draw a bar between this symbol and the next, using the toolbox row below.")
        Me.ToolTip1.SetToolTip(Me.UPDOWNToolbox1, "The toolbox row whose bar style and color this bar is drawn with.")
        Me.ToolTip1.SetToolTip(Me.BTNBar1, "The bar style currently chosen.")
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WIZFINISHBUTTON As Button
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents BTNBar1 As Button
    Friend WithEvents RBChooseConnector As RadioButton
    Friend WithEvents noconnector As PictureBox
    Friend WithEvents RBNoConnector As RadioButton
    Friend WithEvents UPDOWNToolbox1 As NumericUpDown
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents GroupBox1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ToolTip1 As ToolTip
End Class
