<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChooseColumns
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChooseColumns))
        Me.Column10 = New System.Windows.Forms.ComboBox()
        Me.Column9 = New System.Windows.Forms.ComboBox()
        Me.Column8 = New System.Windows.Forms.ComboBox()
        Me.Column7 = New System.Windows.Forms.ComboBox()
        Me.Column6 = New System.Windows.Forms.ComboBox()
        Me.Column5 = New System.Windows.Forms.ComboBox()
        Me.Column4 = New System.Windows.Forms.ComboBox()
        Me.Column3 = New System.Windows.Forms.ComboBox()
        Me.Column2 = New System.Windows.Forms.ComboBox()
        Me.Column1 = New System.Windows.Forms.ComboBox()
        Me.picture2 = New System.Windows.Forms.PictureBox()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Finish = New System.Windows.Forms.Button()
        Me.MainMenuButton = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.Back = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Picture4 = New System.Windows.Forms.Panel()
        CType(Me.picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout
        Me.Picture4.SuspendLayout
        Me.SuspendLayout
        '
        'Column10
        '
        Me.Column10.FormattingEnabled = true
        Me.Column10.Location = New System.Drawing.Point(335, 118)
        Me.Column10.Name = "Column10"
        Me.Column10.Size = New System.Drawing.Size(209, 21)
        Me.Column10.TabIndex = 40
        '
        'Column9
        '
        Me.Column9.FormattingEnabled = true
        Me.Column9.Location = New System.Drawing.Point(335, 97)
        Me.Column9.Name = "Column9"
        Me.Column9.Size = New System.Drawing.Size(209, 21)
        Me.Column9.TabIndex = 39
        '
        'Column8
        '
        Me.Column8.FormattingEnabled = true
        Me.Column8.Location = New System.Drawing.Point(335, 76)
        Me.Column8.Name = "Column8"
        Me.Column8.Size = New System.Drawing.Size(209, 21)
        Me.Column8.TabIndex = 38
        '
        'Column7
        '
        Me.Column7.FormattingEnabled = true
        Me.Column7.Location = New System.Drawing.Point(335, 55)
        Me.Column7.Name = "Column7"
        Me.Column7.Size = New System.Drawing.Size(209, 21)
        Me.Column7.TabIndex = 37
        '
        'Column6
        '
        Me.Column6.FormattingEnabled = true
        Me.Column6.Location = New System.Drawing.Point(335, 34)
        Me.Column6.Name = "Column6"
        Me.Column6.Size = New System.Drawing.Size(209, 21)
        Me.Column6.TabIndex = 36
        '
        'Column5
        '
        Me.Column5.FormattingEnabled = true
        Me.Column5.Location = New System.Drawing.Point(19, 117)
        Me.Column5.Name = "Column5"
        Me.Column5.Size = New System.Drawing.Size(209, 21)
        Me.Column5.TabIndex = 35
        '
        'Column4
        '
        Me.Column4.FormattingEnabled = true
        Me.Column4.Location = New System.Drawing.Point(19, 96)
        Me.Column4.Name = "Column4"
        Me.Column4.Size = New System.Drawing.Size(209, 21)
        Me.Column4.TabIndex = 34
        '
        'Column3
        '
        Me.Column3.FormattingEnabled = true
        Me.Column3.Location = New System.Drawing.Point(19, 75)
        Me.Column3.Name = "Column3"
        Me.Column3.Size = New System.Drawing.Size(209, 21)
        Me.Column3.TabIndex = 33
        '
        'Column2
        '
        Me.Column2.FormattingEnabled = true
        Me.Column2.Location = New System.Drawing.Point(19, 54)
        Me.Column2.Name = "Column2"
        Me.Column2.Size = New System.Drawing.Size(209, 21)
        Me.Column2.TabIndex = 32
        '
        'Column1
        '
        Me.Column1.FormattingEnabled = true
        Me.Column1.Location = New System.Drawing.Point(19, 33)
        Me.Column1.Name = "Column1"
        Me.Column1.Size = New System.Drawing.Size(209, 21)
        Me.Column1.TabIndex = 31
        '
        'picture2
        '
        Me.picture2.BackColor = System.Drawing.Color.White
        Me.picture2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.picture2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.picture2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picture2.Location = New System.Drawing.Point(54, 158)
        Me.picture2.Name = "picture2"
        Me.picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picture2.Size = New System.Drawing.Size(456, 323)
        Me.picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picture2.TabIndex = 30
        Me.picture2.TabStop = false
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Cancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cancel.Location = New System.Drawing.Point(218, 9)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cancel.Size = New System.Drawing.Size(64, 22)
        Me.Cancel.TabIndex = 25
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = false
        '
        'Finish
        '
        Me.Finish.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Finish.Cursor = System.Windows.Forms.Cursors.Default
        Me.Finish.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Finish.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Finish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Finish.Location = New System.Drawing.Point(474, 9)
        Me.Finish.Name = "Finish"
        Me.Finish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Finish.Size = New System.Drawing.Size(64, 22)
        Me.Finish.TabIndex = 29
        Me.Finish.Text = "Finish"
        Me.Finish.UseVisualStyleBackColor = false
        '
        'MainMenuButton
        '
        Me.MainMenuButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MainMenuButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.MainMenuButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.MainMenuButton.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.MainMenuButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MainMenuButton.Location = New System.Drawing.Point(282, 9)
        Me.MainMenuButton.Name = "MainMenuButton"
        Me.MainMenuButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainMenuButton.Size = New System.Drawing.Size(64, 22)
        Me.MainMenuButton.TabIndex = 26
        Me.MainMenuButton.Text = "| <<"
        Me.MainMenuButton.UseVisualStyleBackColor = false
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.NextButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NextButton.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.NextButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextButton.Location = New System.Drawing.Point(410, 9)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextButton.Size = New System.Drawing.Size(64, 22)
        Me.NextButton.TabIndex = 28
        Me.NextButton.Text = "Next >"
        Me.NextButton.UseVisualStyleBackColor = false
        '
        'Back
        '
        Me.Back.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Back.Cursor = System.Windows.Forms.Cursors.Default
        Me.Back.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Back.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Back.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Back.Location = New System.Drawing.Point(346, 9)
        Me.Back.Name = "Back"
        Me.Back.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Back.Size = New System.Drawing.Size(64, 22)
        Me.Back.TabIndex = 27
        Me.Back.Text = "< Back"
        Me.Back.UseVisualStyleBackColor = false
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Column8)
        Me.Panel1.Controls.Add(Me.Column10)
        Me.Panel1.Controls.Add(Me.Column1)
        Me.Panel1.Controls.Add(Me.Column9)
        Me.Panel1.Controls.Add(Me.Column2)
        Me.Panel1.Controls.Add(Me.Column3)
        Me.Panel1.Controls.Add(Me.Column7)
        Me.Panel1.Controls.Add(Me.Column4)
        Me.Panel1.Controls.Add(Me.Column6)
        Me.Panel1.Controls.Add(Me.Column5)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1.Font = New System.Drawing.Font("Verdana", 8!)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel1.Location = New System.Drawing.Point(1, -3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel1.Size = New System.Drawing.Size(566, 155)
        Me.Panel1.TabIndex = 41
        Me.Panel1.TabStop = true
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(319, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(176, 13)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "Columns to right of schedule:"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(6, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 13)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "Columns to left of schedule:"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(10, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 41
        '
        'Picture4
        '
        Me.Picture4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Picture4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture4.Controls.Add(Me.MainMenuButton)
        Me.Picture4.Controls.Add(Me.Back)
        Me.Picture4.Controls.Add(Me.NextButton)
        Me.Picture4.Controls.Add(Me.Cancel)
        Me.Picture4.Controls.Add(Me.Finish)
        Me.Picture4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Picture4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture4.Location = New System.Drawing.Point(1, 490)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture4.Size = New System.Drawing.Size(566, 42)
        Me.Picture4.TabIndex = 42
        Me.Picture4.TabStop = true
        '
        'frmChooseColumns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(564, 532)
        Me.Controls.Add(Me.Picture4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.picture2)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "frmChooseColumns"
        Me.Text = "Outlook to Milestones wizard - choose fields for columns"
        CType(Me.picture2, System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.Picture4.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents Column10 As System.Windows.Forms.ComboBox
    Friend WithEvents Column9 As System.Windows.Forms.ComboBox
    Friend WithEvents Column8 As System.Windows.Forms.ComboBox
    Friend WithEvents Column7 As System.Windows.Forms.ComboBox
    Friend WithEvents Column6 As System.Windows.Forms.ComboBox
    Friend WithEvents Column5 As System.Windows.Forms.ComboBox
    Friend WithEvents Column4 As System.Windows.Forms.ComboBox
    Friend WithEvents Column3 As System.Windows.Forms.ComboBox
    Friend WithEvents Column2 As System.Windows.Forms.ComboBox
    Friend WithEvents Column1 As System.Windows.Forms.ComboBox
    Public WithEvents picture2 As System.Windows.Forms.PictureBox
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents Finish As System.Windows.Forms.Button
    Public WithEvents MainMenuButton As System.Windows.Forms.Button
    Public WithEvents NextButton As System.Windows.Forms.Button
    Public WithEvents Back As System.Windows.Forms.Button
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Picture4 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
