<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormPowerPointOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPowerPointOptions))
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBL_Title = New System.Windows.Forms.Label()
        Me.LBL_Dest = New System.Windows.Forms.Label()
        Me.PNL_Dest = New System.Windows.Forms.Panel()
        Me.RB_New = New System.Windows.Forms.RadioButton()
        Me.RB_Current = New System.Windows.Forms.RadioButton()
        Me.LBL_Size = New System.Windows.Forms.Label()
        Me.PNL_Size = New System.Windows.Forms.Panel()
        Me.RB_Fit = New System.Windows.Forms.RadioButton()
        Me.RB_Fill = New System.Windows.Forms.RadioButton()
        Me.LBL_Format = New System.Windows.Forms.Label()
        Me.PNL_Format = New System.Windows.Forms.Panel()
        Me.RB_Emf = New System.Windows.Forms.RadioButton()
        Me.RB_Png = New System.Windows.Forms.RadioButton()
        Me.CHK_Notes = New System.Windows.Forms.CheckBox()
        Me.CHK_Section = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.PNL_Dest.SuspendLayout()
        Me.PNL_Size.SuspendLayout()
        Me.PNL_Format.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.LBL_Title)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(470, 37)
        Me.Panel1.TabIndex = 0
        '
        'LBL_Title
        '
        Me.LBL_Title.AutoSize = True
        Me.LBL_Title.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LBL_Title.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.LBL_Title.Location = New System.Drawing.Point(12, 10)
        Me.LBL_Title.Name = "LBL_Title"
        Me.LBL_Title.Size = New System.Drawing.Size(158, 21)
        Me.LBL_Title.TabIndex = 0
        Me.LBL_Title.Text = "Copy to PowerPoint"
        '
        'LBL_Dest
        '
        Me.LBL_Dest.AutoSize = True
        Me.LBL_Dest.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_Dest.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LBL_Dest.Location = New System.Drawing.Point(16, 50)
        Me.LBL_Dest.Name = "LBL_Dest"
        Me.LBL_Dest.Size = New System.Drawing.Size(130, 17)
        Me.LBL_Dest.TabIndex = 1
        Me.LBL_Dest.Text = "Where the slides go"
        '
        'PNL_Dest
        '
        Me.PNL_Dest.Controls.Add(Me.RB_New)
        Me.PNL_Dest.Controls.Add(Me.RB_Current)
        Me.PNL_Dest.Location = New System.Drawing.Point(16, 70)
        Me.PNL_Dest.Name = "PNL_Dest"
        Me.PNL_Dest.Size = New System.Drawing.Size(438, 50)
        Me.PNL_Dest.TabIndex = 2
        '
        'RB_New
        '
        Me.RB_New.AutoSize = True
        Me.RB_New.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.RB_New.Location = New System.Drawing.Point(8, 2)
        Me.RB_New.Name = "RB_New"
        Me.ToolTip1.SetToolTip(Me.RB_New, "Start a new presentation and put the slides there.")
        Me.RB_New.Size = New System.Drawing.Size(143, 21)
        Me.RB_New.TabIndex = 0
        Me.RB_New.TabStop = True
        Me.RB_New.Text = "A new presentation"
        Me.RB_New.UseVisualStyleBackColor = True
        '
        'RB_Current
        '
        Me.RB_Current.AutoSize = True
        Me.RB_Current.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.RB_Current.Location = New System.Drawing.Point(8, 25)
        Me.RB_Current.Name = "RB_Current"
        Me.RB_Current.Size = New System.Drawing.Size(331, 21)
        Me.RB_Current.TabIndex = 1
        Me.RB_Current.TabStop = True
        Me.RB_Current.Text = "After the selected slide in the open presentation"
        Me.ToolTip1.SetToolTip(Me.RB_Current, "The slides follow the slide selected in PowerPoint. With nothing selected they go" &
                " at the end; with no presentation open a new one is made.")
        Me.RB_Current.UseVisualStyleBackColor = True
        '
        'LBL_Size
        '
        Me.LBL_Size.AutoSize = True
        Me.LBL_Size.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_Size.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LBL_Size.Location = New System.Drawing.Point(16, 128)
        Me.LBL_Size.Name = "LBL_Size"
        Me.LBL_Size.Size = New System.Drawing.Size(155, 17)
        Me.LBL_Size.TabIndex = 3
        Me.LBL_Size.Text = "Picture size on the slide"
        '
        'PNL_Size
        '
        Me.PNL_Size.Controls.Add(Me.RB_Fit)
        Me.PNL_Size.Controls.Add(Me.RB_Fill)
        Me.PNL_Size.Location = New System.Drawing.Point(16, 148)
        Me.PNL_Size.Name = "PNL_Size"
        Me.PNL_Size.Size = New System.Drawing.Size(438, 50)
        Me.PNL_Size.TabIndex = 4
        '
        'RB_Fit
        '
        Me.RB_Fit.AutoSize = True
        Me.RB_Fit.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.RB_Fit.Location = New System.Drawing.Point(8, 2)
        Me.RB_Fit.Name = "RB_Fit"
        Me.RB_Fit.Size = New System.Drawing.Size(232, 21)
        Me.RB_Fit.TabIndex = 0
        Me.RB_Fit.TabStop = True
        Me.RB_Fit.Text = "Fit inside the slide, with a margin"
        Me.ToolTip1.SetToolTip(Me.RB_Fit, "A page larger than the slide is shrunk to fit; a smaller one keeps its size. Cent" &
                "ered either way.")
        Me.RB_Fit.UseVisualStyleBackColor = True
        '
        'RB_Fill
        '
        Me.RB_Fill.AutoSize = True
        Me.RB_Fill.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.RB_Fill.Location = New System.Drawing.Point(8, 25)
        Me.RB_Fill.Name = "RB_Fill"
        Me.RB_Fill.Size = New System.Drawing.Size(105, 21)
        Me.RB_Fill.TabIndex = 1
        Me.RB_Fill.TabStop = True
        Me.RB_Fill.Text = "Fill the slide"
        Me.ToolTip1.SetToolTip(Me.RB_Fill, "The page is made as large as the slide allows, edge to edge, keeping its proport" &
                "ions.")
        Me.RB_Fill.UseVisualStyleBackColor = True
        '
        'LBL_Format
        '
        Me.LBL_Format.AutoSize = True
        Me.LBL_Format.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold)
        Me.LBL_Format.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LBL_Format.Location = New System.Drawing.Point(16, 206)
        Me.LBL_Format.Name = "LBL_Format"
        Me.LBL_Format.Size = New System.Drawing.Size(95, 17)
        Me.LBL_Format.TabIndex = 5
        Me.LBL_Format.Text = "Picture format"
        '
        'PNL_Format
        '
        Me.PNL_Format.Controls.Add(Me.RB_Emf)
        Me.PNL_Format.Controls.Add(Me.RB_Png)
        Me.PNL_Format.Location = New System.Drawing.Point(16, 226)
        Me.PNL_Format.Name = "PNL_Format"
        Me.PNL_Format.Size = New System.Drawing.Size(438, 50)
        Me.PNL_Format.TabIndex = 6
        '
        'RB_Emf
        '
        Me.RB_Emf.AutoSize = True
        Me.RB_Emf.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.RB_Emf.Location = New System.Drawing.Point(8, 2)
        Me.RB_Emf.Name = "RB_Emf"
        Me.ToolTip1.SetToolTip(Me.RB_Emf, "A vector picture: crisp at any zoom and when printed.")
        Me.RB_Emf.Size = New System.Drawing.Size(276, 21)
        Me.RB_Emf.TabIndex = 0
        Me.RB_Emf.TabStop = True
        Me.RB_Emf.Text = "Metafile (EMF): stays sharp at any zoom"
        Me.RB_Emf.UseVisualStyleBackColor = True
        '
        'RB_Png
        '
        Me.RB_Png.AutoSize = True
        Me.RB_Png.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.RB_Png.Location = New System.Drawing.Point(8, 25)
        Me.RB_Png.Name = "RB_Png"
        Me.RB_Png.Size = New System.Drawing.Size(329, 21)
        Me.RB_Png.TabIndex = 1
        Me.RB_Png.TabStop = True
        Me.RB_Png.Text = "PNG bitmap: for when PowerPoint draws metafiles badly"
        Me.ToolTip1.SetToolTip(Me.RB_Png, "A bitmap at screen resolution. Looks the same in every PowerPoint, but softens wh" &
                "en enlarged.")
        Me.RB_Png.UseVisualStyleBackColor = True
        '
        'CHK_Notes
        '
        Me.CHK_Notes.AutoSize = True
        Me.CHK_Notes.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.CHK_Notes.Location = New System.Drawing.Point(24, 288)
        Me.CHK_Notes.Name = "CHK_Notes"
        Me.ToolTip1.SetToolTip(Me.CHK_Notes, "Each new slide's speaker notes get the schedule name and its page number.")
        Me.CHK_Notes.Size = New System.Drawing.Size(403, 21)
        Me.CHK_Notes.TabIndex = 7
        Me.CHK_Notes.Text = "Put the schedule name and page number in each slide's notes"
        Me.CHK_Notes.UseVisualStyleBackColor = True
        '
        'CHK_Section
        '
        Me.CHK_Section.AutoSize = True
        Me.CHK_Section.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.CHK_Section.Location = New System.Drawing.Point(24, 312)
        Me.CHK_Section.Name = "CHK_Section"
        Me.ToolTip1.SetToolTip(Me.CHK_Section, "The new slides are grouped under a PowerPoint section named after the schedule, s" &
                "o they can be collapsed, moved or deleted together.")
        Me.CHK_Section.Size = New System.Drawing.Size(392, 21)
        Me.CHK_Section.TabIndex = 8
        Me.CHK_Section.Text = "Group the new slides in a section named after the schedule"
        Me.CHK_Section.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.BTN_Cancel)
        Me.Panel2.Controls.Add(Me.BTN_OK)
        Me.Panel2.Location = New System.Drawing.Point(0, 346)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(470, 37)
        Me.Panel2.TabIndex = 10
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Cancel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Cancel.ForeColor = System.Drawing.Color.Black
        Me.BTN_Cancel.Location = New System.Drawing.Point(8, 5)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.ToolTip1.SetToolTip(Me.BTN_Cancel, "Close without copying anything.")
        Me.BTN_Cancel.Size = New System.Drawing.Size(88, 29)
        Me.BTN_Cancel.TabIndex = 1
        Me.BTN_Cancel.Text = "cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BTN_OK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BTN_OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_OK.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_OK.ForeColor = System.Drawing.Color.Black
        Me.BTN_OK.Location = New System.Drawing.Point(374, 5)
        Me.BTN_OK.Name = "BTN_OK"
        Me.ToolTip1.SetToolTip(Me.BTN_OK, "Copy the schedule's pages to PowerPoint with these choices.")
        Me.BTN_OK.Size = New System.Drawing.Size(88, 29)
        Me.BTN_OK.TabIndex = 0
        Me.BTN_OK.Text = "copy"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'FormPowerPointOptions
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(470, 383)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.CHK_Section)
        Me.Controls.Add(Me.CHK_Notes)
        Me.Controls.Add(Me.PNL_Format)
        Me.Controls.Add(Me.LBL_Format)
        Me.Controls.Add(Me.PNL_Size)
        Me.Controls.Add(Me.LBL_Size)
        Me.Controls.Add(Me.PNL_Dest)
        Me.Controls.Add(Me.LBL_Dest)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormPowerPointOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Copy to PowerPoint"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PNL_Dest.ResumeLayout(False)
        Me.PNL_Dest.PerformLayout()
        Me.PNL_Size.ResumeLayout(False)
        Me.PNL_Size.PerformLayout()
        Me.PNL_Format.ResumeLayout(False)
        Me.PNL_Format.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents LBL_Title As Label
    Friend WithEvents LBL_Dest As Label
    Friend WithEvents PNL_Dest As Panel
    Friend WithEvents RB_New As RadioButton
    Friend WithEvents RB_Current As RadioButton
    Friend WithEvents LBL_Size As Label
    Friend WithEvents PNL_Size As Panel
    Friend WithEvents RB_Fit As RadioButton
    Friend WithEvents RB_Fill As RadioButton
    Friend WithEvents LBL_Format As Label
    Friend WithEvents PNL_Format As Panel
    Friend WithEvents RB_Emf As RadioButton
    Friend WithEvents RB_Png As RadioButton
    Friend WithEvents CHK_Notes As CheckBox
    Friend WithEvents CHK_Section As CheckBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents BTN_Cancel As Button
    Friend WithEvents BTN_OK As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
