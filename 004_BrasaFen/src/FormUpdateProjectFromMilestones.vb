' Gathers the user's choices for updating a project from milestones and starts that update. The
' Update button hides the form, stores the note checkbox value and the chosen project field in
' variables outside the form, shows a save reminder, then calls UpdateProjectfromMilestones with
' no arguments. The Help and Cancel buttons route through small handler methods, and two Load
' handlers reset the checkbox and apply MakeCard.
Imports BrasaFen

Partial Public Class FormUpdateProjectFromMilestones

    Private Declare Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer
    Private Sub UpdateProjectFromMilestones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset on each load, so symbol notes stay off unless the user ticks the box again.
        CBUpdateNote.CheckState = CheckState.Unchecked
    End Sub
    Private Sub BTNHelp_Click(sender As Object, e As EventArgs)
        Showthehelp(Me)
    End Sub

    Private Sub BTNCancel_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub BTNCancel_Click_1(sender As Object, e As EventArgs)
        CleanupAndEnd()
    End Sub
    Private Sub HANDLEHELP()
        Showthehelp(Me)
    End Sub
    
    Private Sub HANDLECANCEL()
        Me.Hide()
        CleanupAndEnd()
    End Sub

    Private Sub HANDLEUPDATE()

        Dim whichProjectFieldtoUpdate1 As String

        Me.Hide()
       
        ' Both values must be stored before the update call below, because that call is passed
        ' nothing.
        iUpdateSymbolNotes = Getcheckboxvalue(CBUpdateNote, "iupdatesymbolnotes")
        whichProjectFieldtoUpdate1 = FixedUpText(CBProjectFieldtoUpdate.Text)

        whichProjectFieldtoUpdate = whichProjectFieldtoUpdate1
        MPCWizMain.DoStandardMessageBox("Be sure to save your Project file before beginning this process.  Press OK when ready.")

        UpdateProjectfromMilestones()


    End Sub

    Private Sub WIZHELPBUTTON_Click(sender As Object, e As EventArgs) Handles WIZHELPBUTTON.Click
        HANDLEHELP()
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        HANDLECANCEL()
    End Sub

    Private Sub WIZUPDATEBUTTON_Click(sender As Object, e As EventArgs) Handles WIZUPDATEBUTTON.Click
        HANDLEUPDATE()
    End Sub

    Private Sub FormUpdateProjectFromMilestones_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MakeCard(Me)
    End Sub

End Class
