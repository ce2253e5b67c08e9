<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWizardPickFolderExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizardPickFolderExport))
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.Finish = New System.Windows.Forms.Button()
        Me.cbFolderListExport = New System.Windows.Forms.ComboBox()
        Me.rbOneTaskPerRow = New System.Windows.Forms.RadioButton()
        Me.rbOneTaskPerSymbol = New System.Windows.Forms.RadioButton()
        Me.cbColumnForSubject = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbOneTaskperbar = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnCancel
        '
        Me.BtnCancel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnCancel.Location = New System.Drawing.Point(200, 212)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnCancel.Size = New System.Drawing.Size(64, 22)
        Me.BtnCancel.TabIndex = 36
        Me.BtnCancel.Text = "Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = False
        '
        'Finish
        '
        Me.Finish.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Finish.Cursor = System.Windows.Forms.Cursors.Default
        Me.Finish.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Finish.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Finish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Finish.Location = New System.Drawing.Point(328, 212)
        Me.Finish.Name = "Finish"
        Me.Finish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Finish.Size = New System.Drawing.Size(64, 22)
        Me.Finish.TabIndex = 38
        Me.Finish.Text = "Finish"
        Me.Finish.UseVisualStyleBackColor = False
        '
        'cbFolderListExport
        '
        Me.cbFolderListExport.FormattingEnabled = True
        Me.cbFolderListExport.Location = New System.Drawing.Point(21, 29)
        Me.cbFolderListExport.Name = "cbFolderListExport"
        Me.cbFolderListExport.Size = New System.Drawing.Size(269, 21)
        Me.cbFolderListExport.TabIndex = 35
        '
        'rbOneTaskPerRow
        '
        Me.rbOneTaskPerRow.AutoSize = True
        Me.rbOneTaskPerRow.Location = New System.Drawing.Point(328, 33)
        Me.rbOneTaskPerRow.Name = "rbOneTaskPerRow"
        Me.rbOneTaskPerRow.Size = New System.Drawing.Size(187, 17)
        Me.rbOneTaskPerRow.TabIndex = 39
        Me.rbOneTaskPerRow.TabStop = True
        Me.rbOneTaskPerRow.Text = "One task per Milestones row"
        Me.rbOneTaskPerRow.UseVisualStyleBackColor = True
        '
        'rbOneTaskPerSymbol
        '
        Me.rbOneTaskPerSymbol.AutoSize = True
        Me.rbOneTaskPerSymbol.Location = New System.Drawing.Point(328, 76)
        Me.rbOneTaskPerSymbol.Name = "rbOneTaskPerSymbol"
        Me.rbOneTaskPerSymbol.Size = New System.Drawing.Size(207, 17)
        Me.rbOneTaskPerSymbol.TabIndex = 40
        Me.rbOneTaskPerSymbol.TabStop = True
        Me.rbOneTaskPerSymbol.Text = "One task per Milestones symbol"
        Me.rbOneTaskPerSymbol.UseVisualStyleBackColor = True
        '
        'cbColumnForSubject
        '
        Me.cbColumnForSubject.FormattingEnabled = True
        Me.cbColumnForSubject.Location = New System.Drawing.Point(21, 97)
        Me.cbColumnForSubject.Name = "cbColumnForSubject"
        Me.cbColumnForSubject.Size = New System.Drawing.Size(269, 21)
        Me.cbColumnForSubject.TabIndex = 41
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Pick a task folder:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(214, 13)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Pick a column to use as the subject:"
        '
        'rbOneTaskperbar
        '
        Me.rbOneTaskperbar.AutoSize = True
        Me.rbOneTaskperbar.Location = New System.Drawing.Point(328, 119)
        Me.rbOneTaskperbar.Name = "rbOneTaskperbar"
        Me.rbOneTaskperbar.Size = New System.Drawing.Size(185, 17)
        Me.rbOneTaskperbar.TabIndex = 44
        Me.rbOneTaskperbar.TabStop = True
        Me.rbOneTaskperbar.Text = "One task per Milestones bar"
        Me.rbOneTaskperbar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cbColumnForSubject)
        Me.Panel1.Controls.Add(Me.rbOneTaskperbar)
        Me.Panel1.Controls.Add(Me.cbFolderListExport)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.rbOneTaskPerRow)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.rbOneTaskPerSymbol)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel1.Location = New System.Drawing.Point(-1, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel1.Size = New System.Drawing.Size(596, 195)
        Me.Panel1.TabIndex = 45
        Me.Panel1.TabStop = True
        '
        'frmWizardPickFolderExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(593, 250)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.Finish)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWizardPickFolderExport"
        Me.Text = "Export schedule to Outlook"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents BtnCancel As System.Windows.Forms.Button
    Public WithEvents Finish As System.Windows.Forms.Button
    Friend WithEvents cbFolderListExport As System.Windows.Forms.ComboBox
    Friend WithEvents rbOneTaskPerRow As System.Windows.Forms.RadioButton
    Friend WithEvents rbOneTaskPerSymbol As System.Windows.Forms.RadioButton
    Friend WithEvents cbColumnForSubject As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbOneTaskperbar As System.Windows.Forms.RadioButton
    Public WithEvents Panel1 As System.Windows.Forms.Panel
End Class
