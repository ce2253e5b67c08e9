<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWizardPickFolder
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizardPickFolder))
        Me.OLFolderList = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.FinishButton = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'OLFolderList
        '
        Me.OLFolderList.FormattingEnabled = True
        Me.OLFolderList.Location = New System.Drawing.Point(53, 56)
        Me.OLFolderList.Name = "OLFolderList"
        Me.OLFolderList.Size = New System.Drawing.Size(349, 21)
        Me.OLFolderList.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(204, 420)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(64, 22)
        Me.btnCancel.TabIndex = 35
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'FinishButton
        '
        Me.FinishButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.FinishButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.FinishButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.FinishButton.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FinishButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FinishButton.Location = New System.Drawing.Point(338, 420)
        Me.FinishButton.Name = "FinishButton"
        Me.FinishButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FinishButton.Size = New System.Drawing.Size(64, 22)
        Me.FinishButton.TabIndex = 39
        Me.FinishButton.Text = "Finish"
        Me.FinishButton.UseVisualStyleBackColor = False
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.NextButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NextButton.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextButton.Location = New System.Drawing.Point(271, 420)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextButton.Size = New System.Drawing.Size(64, 22)
        Me.NextButton.TabIndex = 38
        Me.NextButton.Text = "Next >"
        Me.NextButton.UseVisualStyleBackColor = False
        '
        'frmWizardPickFolder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(469, 463)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.FinishButton)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.OLFolderList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWizardPickFolder"
        Me.Text = "frmWizardPickFolder"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OLFolderList As System.Windows.Forms.ComboBox
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents FinishButton As System.Windows.Forms.Button
    Public WithEvents NextButton As System.Windows.Forms.Button
End Class
