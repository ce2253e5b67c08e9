<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChooseSymbolText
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChooseSymbolText))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Line3 = New System.Windows.Forms.Label()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.Line1 = New System.Windows.Forms.Label()
        Me.SymbolText3 = New System.Windows.Forms.ComboBox()
        Me.SymbolText2 = New System.Windows.Forms.ComboBox()
        Me.SymbolText1 = New System.Windows.Forms.ComboBox()
        Me.picture2 = New System.Windows.Forms.PictureBox()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Finish = New System.Windows.Forms.Button()
        Me.MainMenuButton = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.Back = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SymbolNote = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Picture4 = New System.Windows.Forms.Panel()
        CType(Me.picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Picture4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Symbol text"
        '
        'Line3
        '
        Me.Line3.AutoSize = True
        Me.Line3.Location = New System.Drawing.Point(31, 95)
        Me.Line3.Name = "Line3"
        Me.Line3.Size = New System.Drawing.Size(46, 13)
        Me.Line3.TabIndex = 34
        Me.Line3.Text = "Line 3:"
        '
        'Line2
        '
        Me.Line2.AutoSize = True
        Me.Line2.Location = New System.Drawing.Point(31, 68)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(46, 13)
        Me.Line2.TabIndex = 33
        Me.Line2.Text = "Line 2:"
        '
        'Line1
        '
        Me.Line1.AutoSize = True
        Me.Line1.Location = New System.Drawing.Point(31, 41)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(46, 13)
        Me.Line1.TabIndex = 32
        Me.Line1.Text = "Line 1:"
        '
        'SymbolText3
        '
        Me.SymbolText3.FormattingEnabled = True
        Me.SymbolText3.Location = New System.Drawing.Point(76, 92)
        Me.SymbolText3.Name = "SymbolText3"
        Me.SymbolText3.Size = New System.Drawing.Size(209, 21)
        Me.SymbolText3.TabIndex = 31
        '
        'SymbolText2
        '
        Me.SymbolText2.FormattingEnabled = True
        Me.SymbolText2.Location = New System.Drawing.Point(76, 65)
        Me.SymbolText2.Name = "SymbolText2"
        Me.SymbolText2.Size = New System.Drawing.Size(209, 21)
        Me.SymbolText2.TabIndex = 30
        '
        'SymbolText1
        '
        Me.SymbolText1.FormattingEnabled = True
        Me.SymbolText1.Location = New System.Drawing.Point(76, 38)
        Me.SymbolText1.Name = "SymbolText1"
        Me.SymbolText1.Size = New System.Drawing.Size(209, 21)
        Me.SymbolText1.TabIndex = 29
        '
        'picture2
        '
        Me.picture2.BackColor = System.Drawing.Color.White
        Me.picture2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.picture2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picture2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picture2.Location = New System.Drawing.Point(54, 158)
        Me.picture2.Name = "picture2"
        Me.picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picture2.Size = New System.Drawing.Size(456, 323)
        Me.picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picture2.TabIndex = 28
        Me.picture2.TabStop = False
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Cancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cancel.Location = New System.Drawing.Point(225, 10)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cancel.Size = New System.Drawing.Size(64, 22)
        Me.Cancel.TabIndex = 23
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = False
        '
        'Finish
        '
        Me.Finish.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Finish.Cursor = System.Windows.Forms.Cursors.Default
        Me.Finish.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Finish.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Finish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Finish.Location = New System.Drawing.Point(481, 10)
        Me.Finish.Name = "Finish"
        Me.Finish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Finish.Size = New System.Drawing.Size(64, 22)
        Me.Finish.TabIndex = 27
        Me.Finish.Text = "Finish"
        Me.Finish.UseVisualStyleBackColor = False
        '
        'MainMenuButton
        '
        Me.MainMenuButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MainMenuButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.MainMenuButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.MainMenuButton.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenuButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MainMenuButton.Location = New System.Drawing.Point(289, 10)
        Me.MainMenuButton.Name = "MainMenuButton"
        Me.MainMenuButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainMenuButton.Size = New System.Drawing.Size(64, 22)
        Me.MainMenuButton.TabIndex = 24
        Me.MainMenuButton.Text = "| <<"
        Me.MainMenuButton.UseVisualStyleBackColor = False
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.NextButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NextButton.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextButton.Location = New System.Drawing.Point(417, 10)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextButton.Size = New System.Drawing.Size(64, 22)
        Me.NextButton.TabIndex = 26
        Me.NextButton.Text = "Next >"
        Me.NextButton.UseVisualStyleBackColor = False
        '
        'Back
        '
        Me.Back.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Back.Cursor = System.Windows.Forms.Cursors.Default
        Me.Back.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Back.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Back.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Back.Location = New System.Drawing.Point(353, 10)
        Me.Back.Name = "Back"
        Me.Back.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Back.Size = New System.Drawing.Size(64, 22)
        Me.Back.TabIndex = 25
        Me.Back.Text = "< Back"
        Me.Back.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(323, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Symbol note"
        '
        'SymbolNote
        '
        Me.SymbolNote.FormattingEnabled = True
        Me.SymbolNote.Location = New System.Drawing.Point(326, 41)
        Me.SymbolNote.Name = "SymbolNote"
        Me.SymbolNote.Size = New System.Drawing.Size(209, 21)
        Me.SymbolNote.TabIndex = 37
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SymbolText3)
        Me.Panel1.Controls.Add(Me.SymbolNote)
        Me.Panel1.Controls.Add(Me.SymbolText1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.SymbolText2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Line1)
        Me.Panel1.Controls.Add(Me.Line3)
        Me.Panel1.Controls.Add(Me.Line2)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel1.Location = New System.Drawing.Point(-3, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel1.Size = New System.Drawing.Size(566, 155)
        Me.Panel1.TabIndex = 38
        Me.Panel1.TabStop = True
        '
        'Picture4
        '
        Me.Picture4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Picture4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture4.Controls.Add(Me.Finish)
        Me.Picture4.Controls.Add(Me.Back)
        Me.Picture4.Controls.Add(Me.NextButton)
        Me.Picture4.Controls.Add(Me.Cancel)
        Me.Picture4.Controls.Add(Me.MainMenuButton)
        Me.Picture4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture4.Location = New System.Drawing.Point(-3, 493)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture4.Size = New System.Drawing.Size(566, 42)
        Me.Picture4.TabIndex = 39
        Me.Picture4.TabStop = True
        '
        'frmChooseSymbolText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(564, 532)
        Me.Controls.Add(Me.Picture4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.picture2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChooseSymbolText"
        Me.Text = "Outlook to Milestones wizard - choose text and notes"
        CType(Me.picture2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Picture4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Line3 As System.Windows.Forms.Label
    Friend WithEvents Line2 As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents SymbolText3 As System.Windows.Forms.ComboBox
    Friend WithEvents SymbolText2 As System.Windows.Forms.ComboBox
    Friend WithEvents SymbolText1 As System.Windows.Forms.ComboBox
    Public WithEvents picture2 As System.Windows.Forms.PictureBox
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents Finish As System.Windows.Forms.Button
    Public WithEvents MainMenuButton As System.Windows.Forms.Button
    Public WithEvents NextButton As System.Windows.Forms.Button
    Public WithEvents Back As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SymbolNote As System.Windows.Forms.ComboBox
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Picture4 As System.Windows.Forms.Panel
End Class
