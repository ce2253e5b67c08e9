''' <summary>
''' The window that holds the choices copying to PowerPoint offers -
''' where the slides go, how big a page is on its slide, whether a
''' bitmap or a metafile is copied, and whether notes and a section
''' are added to the new slides.
''' </summary>
Public Class FormPowerPointOptions

    Private Sub FormPowerPointOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MakeCard(Me)

        'start from the last choices the user made
        Try
            Dim options As PowerPointCopyOptions = PowerPointCopyOptions.FromRegistry
            RB_Current.Checked = options.InsertInCurrent
            ' Both buttons of each pair are set, so a saved False still leaves exactly one
            ' checked.
            RB_New.Checked = Not options.InsertInCurrent
            RB_Fill.Checked = options.FillSlide
            RB_Fit.Checked = Not options.FillSlide
            RB_Png.Checked = options.UsePng
            RB_Emf.Checked = Not options.UsePng
            CHK_Notes.Checked = options.AddNotes
            CHK_Section.Checked = options.AddSection
        Catch ex As Exception
            ' If loading fails, no radio button is checked, and confirming saves False for each.
            Dim s As String = "E1 " & ex.Message
            Logerrormessage(s, "FormPowerPointOptions_Load")
        End Try
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        Try
            Dim options As New PowerPointCopyOptions With {
                .InsertInCurrent = RB_Current.Checked,
                .FillSlide = RB_Fill.Checked,
                .UsePng = RB_Png.Checked,
                .AddNotes = CHK_Notes.Checked,
                .AddSection = CHK_Section.Checked
            }
            options.Save()
        Catch ex As Exception
            Dim s As String = "E1 " & ex.Message
            Logerrormessage(s, "FormPowerPointOptions_OK")
        End Try
        ' Set here because BTN_OK carries no DialogResult of its own. It runs even when saving
        ' failed, so the dialog still confirms and the choices are just not remembered.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
