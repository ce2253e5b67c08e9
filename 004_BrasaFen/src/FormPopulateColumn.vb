' Loads the last-used refresh variable and populate column type from stored settings, positions
' the form and shows the field name. Finishing cleans up the chosen refresh variable, stores it in
' shared state on MPCMain and as the common unique id, hides the form, then populates the column.
' Cancelling hides the form and hands off to cleanup.
Imports BrasaFen

Public Class FormPopulateColumn
    Private Sub BTNOK_Click(sender As Object, e As EventArgs)
        CBrefreshwith.Text = MPCWizFns.FixedUpText(CBrefreshwith.Text)
        BrasaFen.MPCMain.projectrefreshvariable = CBrefreshwith.Text
        MPCWizFns.Setcommonuniqueid(BrasaFen.MPCMain.projectrefreshvariable)
        Me.Hide()
        MPCWizFns.Populatecolumn()
    End Sub
    Private Sub FormPopulateColumn_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Falls back to "Unique ID" and "name" when nothing is stored.
        CBrefreshwith.Text = MPCFormsFns.Getregistrysetting("projectrefreshvariable", "Unique ID")
        MPCWizFns.PopulateField = MPCFormsFns.Getregistrysetting("Populatecolumntype", "name")
        MPCWizFns.MoveTheForm(Me)
        ' Reads the PopulateField value assigned just above.
        FieldName2.Text = MPCWizFns.PopulateField
    End Sub
    Private Sub BTNFinish_Click(sender As Object, e As EventArgs)
        CBrefreshwith.Text = MPCWizFns.FixedUpText(CBrefreshwith.Text)
        BrasaFen.MPCMain.projectrefreshvariable = CBrefreshwith.Text
        MPCWizFns.Setcommonuniqueid(BrasaFen.MPCMain.projectrefreshvariable)
        Me.Hide()
        MPCWizFns.Populatecolumn()
    End Sub
    Private Sub HANDLEFINISH()
        ' The text is cleaned once, so the box, the shared variable and the unique id all hold the
        ' same value.
        CBrefreshwith.Text = MPCWizFns.FixedUpText(CBrefreshwith.Text)
        BrasaFen.MPCMain.projectrefreshvariable = CBrefreshwith.Text
        MPCWizFns.Setcommonuniqueid(BrasaFen.MPCMain.projectrefreshvariable)
        ' The form is hidden before Populatecolumn runs.
        Me.Hide()
        MPCWizFns.Populatecolumn()
    End Sub
    Private Sub BTNCancel_Click(sender As Object, e As EventArgs)
    End Sub
    Private Sub HANDLECANCEL()
        Me.Hide()
        MPCFormsFns.CleanupAndEnd()
    End Sub
    Private Sub BTNHelp_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        HANDLECANCEL()
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        HANDLEFINISH()
    End Sub
    ''' <summary>
    ''' A second handler on the same Load event, applying card styling.
    ''' </summary>
    Private Sub FormPopulateColumn_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MPCCardStyleD.MakeCard(Me)
    End Sub
End Class
