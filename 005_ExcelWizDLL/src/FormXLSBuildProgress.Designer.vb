Partial Class FormXLSBuildProgress
  Inherits System.Windows.Forms.Form

  Private ReadOnly lblStatus As Label
  Private ReadOnly btnCancel As Button

  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSBuildProgress))
    SuspendLayout()
    '
    'FormXLSBuildProgress
    '
    ClientSize = New System.Drawing.Size(284, 261)
    Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Name = "FormXLSBuildProgress"
    ResumeLayout(False)

  End Sub

End Class
