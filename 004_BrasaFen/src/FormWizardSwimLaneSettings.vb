''' <summary>
''' Dialog that applies card styling when it loads and hides itself with an OK result when closed.
''' </summary>
Public Class FormWizardSwimLaneSettings

    Private Sub FormWizardSwimLaneSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MPCCardStyleD.MakeCard(Me)

        ' Pressing Escape clicks BTNClose, so closing with Escape also returns OK rather than
        ' Cancel.
        Me.CancelButton = BTNClose

    End Sub

    Private Sub BTNClose_Click(sender As Object, e As EventArgs) Handles BTNClose.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub
End Class
