' Wizard page that chooses where a chart's three title lines come from: the custom template
' (option 0), text typed into three boxes (1), or the project's title and subject (2). The choice
' is kept in the shared iCustomTitleOption, which is read from and saved to the registry key
' icustomtitleoption. Each title is pushed into the shared late-bound objmilestonestemp through
' settitle1 to settitle3, then Refreshpictures redraws the preview. bCustomOptionsInitialized
' gates the text-box and radio-button handlers, so control values set during Load write no titles
' or settings. The wizard buttons move to other pages, hand off to HandleFinishx, or call
' CleanupAndEnd.
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCMain

Public Class FormWizardCustomOptions
    Private ReadOnly numitemstodisplay As Integer
    Private ReadOnly xx As Integer
    Private ReadOnly nLen As Integer
    Private ReadOnly nPos As Integer
    Private ReadOnly tempstring As String
    Private ReadOnly lastcustomtemplate As String
    ''' <summary>
    ''' Holds the page that the navigation handlers pass to Shownewform.
    ''' </summary>
    Private newformtoshow As Form

    Private Sub FormCustomOptions_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the window runs the same CleanupAndEnd as Cancel.
        CleanupAndEnd()
    End Sub

    Private Sub FormCustomOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        FNname = "frmcustomoptions_Load"


        Dim objpowerpointapplication As Object ' powerpoint.application
        Dim sKeyName As String
        Dim sKeyDefault As String

        Try

            ' Declared As Object, so the gettitle and settitle calls are bound at run time; the
            ' local is only an alias for the shared objmilestonestemp.
            objpowerpointapplication = objmilestonestemp
            ' Cleared first because filling the text boxes and checking a radio button below raise
            ' their TextChanged and CheckedChanged events; with the flag False those handlers skip
            ' saving or pushing half-loaded values.
            bCustomOptionsInitialized = False

            MoveTheForm(Me)

            sKeyName = "icustomtitleoption"
            sKeyDefault = "0"
            ' With no stored setting this returns 0, so the template titles are used.
            iCustomTitleOption = Getregistrysettinginteger(sKeyName, sKeyDefault)

            customtemplatetitleline1 = objpowerpointapplication.gettitle1
            customtemplatetitleline2 = objpowerpointapplication.gettitle2
            customtemplatetitleline3 = objpowerpointapplication.gettitle3

            'show the text title
            TBtitle1override.Text = title1override
            ' Each assignment fires its TextChanged handler, which copies the same text back into
            ' the global, so the value is unchanged.
            TBtitle2override.Text = title2override
            TBtitle3override.Text = title3override

            TBFromProject1.Text = ProjectTitle
            TBFromProject2.Text = ProjectSubject

            Select Case iCustomTitleOption
                Case 0
                    ' get the title from the custom template
                    RBFromTemplate.Checked = True
                    objpowerpointapplication.settitle1(customtemplatetitleline1)
                    ' A template line that is exactly one space is not written back, and the
                    ' object keeps whatever that title already holds.
                    If customtemplatetitleline2 <> " " Then objpowerpointapplication.settitle2(customtemplatetitleline2)
                    If customtemplatetitleline3 <> " " Then objpowerpointapplication.settitle3(customtemplatetitleline3)

                Case 1
                    RBEntered.Checked = True
                    objpowerpointapplication.settitle1(TBtitle1override.Text)
                    objpowerpointapplication.settitle2(TBtitle2override.Text)
                    objpowerpointapplication.settitle3(TBtitle3override.Text)
                Case 2 ' Get title from project
                    RBfromproject.Checked = True
                    objpowerpointapplication.settitle1(ProjectTitle)
                    objpowerpointapplication.settitle2(ProjectSubject)
                    objpowerpointapplication.settitle3("")
            End Select

            ' Still does nothing here, because the flag is False until after the first refresh.
            Updatecustomtitle()

            Refreshpictures()
            ' From here on, edits to the boxes and radio buttons update the object and the
            ' registry.
            bCustomOptionsInitialized = True

            Refreshpictures()

            ' Only drops the local alias; objmilestonestemp still holds the object.
            objpowerpointapplication = Nothing

        Catch ex As Exception
            ' Any failure is logged and swallowed; if it happens before the flag is set, later
            ' edits on this page are ignored.
            Logerrormessage("E1", "frmcustomoptions_Load")
        End Try

    End Sub

    Sub Updatecustomtitle()
        'this updates the actual custom template (in memory)
        FNname = "updatecustomtitle"
        Dim objpowerpointapplication As Object ' powerpoint.application

        Try
            objpowerpointapplication = objmilestonestemp
            If bCustomOptionsInitialized Then
                FNname = "updatetitle"
                ' Edits made while the form is hidden change only the globals, not the object or
                ' the registry.
                If Me.Visible Then

                    Saveregistrysetting("icustomtitleoption", CStr(iCustomTitleOption))

                    If RBEntered.Checked Then
                        ' Empty override lines are neither sent nor saved, so clearing a box
                        ' leaves the previous title in the object and in the registry.
                        If title1override <> Nothing And title1override <> "" Then
                            objpowerpointapplication.settitle1(TBtitle1override.Text)
                            Saveregistrysetting("title1override", title1override)
                        End If
                        If title2override <> Nothing And title2override <> "" Then
                            objpowerpointapplication.settitle2(TBtitle2override.Text)
                            Saveregistrysetting("title2override", title2override)
                        End If
                        If title3override <> Nothing And title3override <> "" Then
                            objpowerpointapplication.settitle3(TBtitle3override.Text)
                            Saveregistrysetting("title3override", title3override)
                        End If
                    ElseIf RBfromproject.Checked Then ' get the title from the project
                        ' Reads the project text boxes filled at Load. When the template button is
                        ' checked, neither branch runs and no title is written.
                        objpowerpointapplication.settitle1(TBFromProject1.Text)
                        objpowerpointapplication.settitle2(TBFromProject2.Text)
                        objpowerpointapplication.settitle3("")

                    End If

                    ' Marks the preview for redrawing before it is refreshed.
                    bNeedtoShowPreview = True
                    Refreshpictures()
                End If
            End If

            objpowerpointapplication = Nothing

        Catch ex As Exception
            Logerrormessage("E1", "updatecustomtitle")
        End Try

    End Sub

    Private Sub MainMenuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        newformtoshow = FormMainWindow
        Shownewform(newformtoshow, Me)

    End Sub

    Private Sub TBtitle1override_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBtitle1override.TextChanged
        title1override = TBtitle1override.Text
        Updatecustomtitle()
    End Sub

    Private Sub TBtitle2override_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBtitle2override.TextChanged
        ' will update the powerpoint chart
        title2override = TBtitle2override.Text
        Updatecustomtitle()
    End Sub

    Private Sub HandleNext()
        ' Only template types whose first four characters are "code" have a next page; for any
        ' other type Next does nothing.
        If Strings.Left(CustomTemplateType, 4) = "code" Then
            newformtoshow = FormWizardCustomTemplate
            Shownewform(newformtoshow, Me)
        End If
    End Sub

    Private Sub HandleFinish()

        Me.Hide()

        FNname = "charttext_Finish_Click"
        Saveregistrysetting("icustomtitleoption", CStr(iCustomTitleOption))
        MakeMPchart()

    End Sub

    Private Sub HandleCancel()

        Me.Hide()
        CleanupAndEnd()
    End Sub

    Private Sub HandleBack()


        Dim temp As String = FixedUpText(CustomTemplateType)
        ' The match is made on FixedUpText's result, not on the raw type. For example,
        ' "codedganttchart" goes back to the swim lane page, and any type not listed goes back to
        ' the template page.
        If temp = ("codedpresentationtimeline") Or temp = ("birdsonthewire") Or temp = ("codedganttchart") Or temp = ("codedfinishdates") Or temp = ("codedfinishdates2") Or temp = ("dynamicrollup") Then
            newformtoshow = FormWizardSwimLane
        Else
            newformtoshow = FormWizardCustomTemplate
        End If
        Shownewform(newformtoshow, Me)

    End Sub

    Private Sub BACKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZBACKBUTTON.Click
        HandleBack()
    End Sub

    Private Sub NEXTBUTTON_Click(sender As Object, e As EventArgs) Handles WIZNEXTBUTTON.Click
        HandleNext()
    End Sub

    Private Sub FINISHBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZFINISHBUTTON.Click
        ' Nothing is saved or built unless ConfirmMakeChart returns True. The option is saved here
        ' as well, because Updatecustomtitle saves it only while initialized and visible.
        If ConfirmMakeChart(Me) Then
            FNname = "charttext_Finish_Click"
            Saveregistrysetting("icustomtitleoption", CStr(iCustomTitleOption))
            HandleFinishx(objproject, objmilestonestemp)
        End If

    End Sub
    Private Sub CANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        HandleCancel()
    End Sub

    Private Sub HELPBUTTON_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub TBtitle3override_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBtitle3override.TextChanged
        title3override = TBtitle3override.Text
        Updatecustomtitle()
    End Sub

    Private Sub RBfromproject_CheckedChanged(sender As Object, e As EventArgs) Handles RBfromproject.CheckedChanged
        If bCustomOptionsInitialized Then
            ' The event also fires when this button loses its check, so only the checked case sets
            ' option 2, while the preview refreshes either way.
            If RBfromproject.Checked Then
                iCustomTitleOption = 2
                ' get the title from the project
                objmilestonestemp.settitle1(ProjectTitle)
                objmilestonestemp.settitle2(ProjectSubject)
                objmilestonestemp.settitle3("")
            End If
            Refreshpictures()
        End If
    End Sub

    Private Sub RBEntered_CheckedChanged(sender As Object, e As EventArgs) Handles RBEntered.CheckedChanged
        Dim objpowerpointapplication As Object ' powerpoint.application

        objpowerpointapplication = objmilestonestemp
        If bCustomOptionsInitialized Then
            If RBEntered.Checked Then
                iCustomTitleOption = 1
                ' Sends the current box text, empty lines included, unlike Updatecustomtitle,
                ' which skips empty overrides.
                objpowerpointapplication.settitle1(TBtitle1override.Text)
                objpowerpointapplication.settitle2(TBtitle2override.Text)
                objpowerpointapplication.settitle3(TBtitle3override.Text)
            End If
            Refreshpictures()
            objpowerpointapplication = Nothing
        End If
    End Sub

    Private Sub FormWizardCustomOptions_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        ' A second Load handler that applies the card styling to this form.
        MPCCardStyleD.MakeCard(Me)
    End Sub
End Class
