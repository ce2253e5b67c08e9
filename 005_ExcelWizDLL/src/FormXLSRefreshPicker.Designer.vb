Partial Class FormXLSRefreshPicker
    Inherits System.Windows.Forms.Form

    Private ReadOnly txtFile As System.Windows.Forms.TextBox
    Private ReadOnly lst As System.Windows.Forms.ListBox

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormXLSRefreshPicker))
        Me.SuspendLayout()
        Me.ClientSize = New System.Drawing.Size(284, 261)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormXLSRefreshPicker"
        Me.ResumeLayout(False)
    End Sub
End Class
