' Drives the wizard page where the chart's three title lines are chosen, either taken from the
' loaded project file or typed by the user, and mirrors the choice onto a sample chart. Load
' gathers project information, restores the mode flag and the saved titles, and for P6 XML input
' fills blank boxes from P6 data. Shown, each key release in a title box and each radio change
' then call UpdateTitle, which pushes the active titles to the shared objmilestonestemp object and
' refreshes the preview. The mode and the titles live in shared MPCWizMain fields and are written
' back with Saveregistrysetting so they persist between runs. The wired Next and Back buttons save
' the boxes through Getcharttitleoptions, then pick the neighbouring page from WizardSymbologyType
' or wizardpath; Finish confirms, reapplies the titles and hands off to HandleFinishx.
Imports BrasaFen

Public Class FormWizardChartTitle
    ''' <summary>
    ''' Target page for navigation, shared by the Next and main-menu handlers; the Back handlers
    ''' declare a local of the same name that hides this field.
    ''' </summary>
    Dim newformtoshow As Form
    ''' <summary>
    ''' Copies all three override boxes into MPCWizMain and saves each one, whichever radio button
    ''' is selected, so typed text survives a switch to file titles and a later return. Any
    ''' exception is logged under "getcharttitleoptions" and swallowed, so navigation callers carry
    ''' on.
    ''' </summary>
    Private Sub Getcharttitleoptions()
        MPCWizMain.FNname = "getcharttitleoptions"
        Try
            'gets title options from screen
            'title1 can be two things: existing in file, or what user puts in box
            MPCWizMain.title1override = TBtitle1override.Text
            'title2 can be two things: existing in file, or what user puts in box
            MPCWizMain.title2override = TBtitle2override.Text
            MPCWizMain.title3override = TBtitle3override.Text

            Saveregistrysetting("title1override", MPCWizMain.title1override)
            Saveregistrysetting("title2override", MPCWizMain.title2override)
            Saveregistrysetting("title3override", MPCWizMain.title3override)
        Catch ex As Exception
            Logerrormessage("E1", "getcharttitleoptions")
        End Try
    End Sub
    ''' <summary>
    ''' Switches to user-entered mode: saves iOverrideTitle as 1, refills the three boxes from the
    ''' shared fields and makes them editable, with the third box also made visible. It has no
    ''' Handles clause, so it runs only when called.
    ''' </summary>
    Private Sub TitleCustom_Click()
        MPCWizMain.FNname = "charttext_TitleCustom_Click"
        Try
            MPCWizMain.FNname = "TitleCustom_Click"
            MPCWizMain.iOverrideTitle = 1
            Saveregistrysetting("iOverrideTitle", CStr(MPCWizMain.iOverrideTitle))

            TBtitle1override.Text = MPCWizMain.title1override
            TBtitle2override.Text = MPCWizMain.title2override
            TBtitle3override.Text = MPCWizMain.title3override

            TBtitle1override.Enabled = True
            TBtitle2override.Enabled = True
            TBtitle3override.Enabled = True
            TBtitle3override.Visible = True
        Catch ex As Exception
            Logerrormessage("E1", "charttext_TitleCustom_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Closing the form by any means ends through CleanupAndEnd, the same path as Cancel.
    ''' </summary>
    Private Sub FormTitle_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CleanupAndEnd()
    End Sub
    ''' <summary>
    ''' UpdateTitle returns at once while Visible is False, so running it once the form is on screen
    ''' makes sure the sample chart gets the titles even if the call at the end of Load was skipped.
    ''' </summary>
    Private Sub FormTitle_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            UpdateTitle()
            Refreshpictures()
        Catch ex As Exception
            Dim str As String = "E-shown"
            Logerrormessage(str, "FormWizardChartTitle")
        End Try
    End Sub

    Private Sub FormTitle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' bTitleInitialized stays False while the boxes are filled below and becomes True only
        ' after every setup step, including the P6 defaults, has run.
        bTitleInitialized = False

        ' Project information is gathered into objproject before any box is filled.
        Call mpcFileOps.GetProjectInformation(objproject)

        'check to see if we are supposed to get the title from the project, or supposed to use one entered by the user
        MPCWizMain.iOverrideTitle = Getregistrysettinginteger("iOverrideTitle", "1")  ' 0 = from file, 1 = user entered
        ' For XML input only the label of the file option changes; its behaviour stays the same.
        If bIsFileXML Then
            RBFromProject.Text = "Get title from file"
        End If

        ' Any stored value other than 1 selects the file option. When this changes the selection,
        ' the CheckedChanged handlers also fire, saving the mode and calling UpdateTitle.
        If MPCWizMain.iOverrideTitle = 1 Then
            RBEntered.Checked = True
        Else
            RBFromProject.Checked = True
        End If

        'initialize titles from registry
        TBtitle1override.Text = MPCWizMain.title1override
        TBtitle2override.Text = MPCWizMain.title2override
        TBtitle3override.Text = MPCWizMain.title3override

        'initialize titles from the file itself
        TBFromProject1.Text = ProjectTitle
        TBFromProject2.Text = ProjectSubject

        'special code to get title for standalone P6-XML file, when P6Data is not there
        If bIsFileP6XML Then
            Dim s As String
            ' Whitespace counts as empty: a box holding "   " trims to length 0 and is replaced,
            ' while any real text already in the box is left alone.
            If Len(Trim(TBtitle1override.Text)) = 0 Then
                ' The project name comes from P6Data when that object exists; the saved
                ' "P6ProjectName" setting is used when P6Data is missing or gives a blank name.
                If P6Data Is Nothing = False Then
                    s = P6Data.ProjectName
                Else
                    s = ""
                End If
                If Len(Trim(s)) = 0 Then
                    s = Getregistrysetting("P6ProjectName", "")
                End If
                ' Only a non-blank name is written, so the box, the shared field and the saved
                ' setting stay unchanged when neither source has one.
                If Len(Trim(s)) > 0 Then
                    TBtitle1override.Text = s
                    MPCWizMain.title1override = s
                    Saveregistrysetting("title1override", s)
                End If
            End If
            ' Lines two and three are filled only when both are blank, so a typed line is never
            ' mixed with a generated one; the results are the values P6ProjectListTitles leaves in
            ' s2 and s3.
            If P6MultiProjectSelected Then
                If Len(Trim(TBtitle2override.Text)) = 0 Then
                    If Len(Trim(TBtitle3override.Text)) = 0 Then
                        Dim s2 As String = ""
                        Dim s3 As String = ""
                        P6ProjectListTitles(s2, s3)
                        TBtitle2override.Text = s2
                        TBtitle3override.Text = s3
                        MPCWizMain.title2override = s2
                        MPCWizMain.title3override = s3
                        Saveregistrysetting("title2override", s2)
                        Saveregistrysetting("title3override", s3)
                    End If
                End If
            End If
        End If

        bTitleInitialized = True

        UpdateTitle()
    End Sub
    ''' <summary>
    ''' Checking this option sets mode 1, saves it and restores stored titles into the boxes; an
    ''' empty stored title leaves the box's current text in place, such as text just taken from the
    ''' file. When this button is being unchecked, only iOverrideTitle is set to 0, and the
    ''' RBFromProject handler then saves the mode and updates the chart.
    ''' </summary>
    Private Sub RBEntered_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBEntered.CheckedChanged
        MPCWizMain.iOverrideTitle = 0
        If RBEntered.Checked Then
            'If we have already saved titles in the chart defaults, bring them up, otherwise leave the ones just taken from the file
            MPCWizMain.iOverrideTitle = 1
            RBFromProject.Checked = False
            MPCWizMain.iOverrideTitle = 1
            If MPCWizMain.title1override <> vbNullString And MPCWizMain.title1override <> "" Then
                TBtitle1override.Text = MPCWizMain.title1override
            End If
            If MPCWizMain.title2override <> vbNullString And MPCWizMain.title2override <> "" Then
                TBtitle2override.Text = MPCWizMain.title2override
            End If
            If MPCWizMain.title3override <> vbNullString And MPCWizMain.title3override <> "" Then
                TBtitle3override.Text = MPCWizMain.title3override
            End If
            Saveregistrysetting("iOverrideTitle", CStr(MPCWizMain.iOverrideTitle))
            UpdateTitle()
        End If
    End Sub
    ''' <summary>
    ''' Pushes the titles for the active mode to the sample chart through late-bound calls on
    ''' objmilestonestemp and redraws the preview. It does nothing while the form is hidden or when
    ''' MPCWizMain.WhichMain is "customtemplate". In user mode the three boxes are stored and saved
    ''' before being applied; in file mode the file title and subject become lines one and two, line
    ''' three is blanked, and nothing is saved. Errors are logged, not raised.
    ''' </summary>
    Public Sub UpdateTitle() 'used to change sample chart 
        MPCWizMain.FNname = "UpdateTitle"
        Dim objmilestonestemp2 As Object = objmilestonestemp
        If Not Me.Visible Then
            objmilestonestemp2 = Nothing
            Exit Sub
        End If
        If MPCWizMain.WhichMain = "customtemplate" Then
            objmilestonestemp2 = Nothing
            Exit Sub
        End If
        Dim theControl As System.Windows.Forms.TextBox
        Dim args() As Object
        Dim argsIndicate() As Boolean
        Dim str As String

        Try
            MPCWizMain.title1override = TBtitle1override.Text ' so hitting return can get us out
            ' In file mode only title1override is updated, from the box above; the other two
            ' shared fields keep their values.
            If RBEntered.Checked = True Then
                MPCWizMain.title1override = TBtitle1override.Text
                MPCWizMain.title2override = TBtitle2override.Text
                MPCWizMain.title3override = TBtitle3override.Text
                objmilestonestemp2.settitle1(TBtitle1override.Text)
                str = "title1override"
                Saveregistrysetting(str, MPCWizMain.title1override)
                objmilestonestemp2.settitle2(TBtitle2override.Text)
                str = "title2override"
                Saveregistrysetting(str, MPCWizMain.title2override)
                objmilestonestemp2.settitle3(TBtitle3override.Text)
                str = "title3override"
                Saveregistrysetting(str, MPCWizMain.title3override)
            Else
                objmilestonestemp2.settitle1(TBFromProject1.Text)
                objmilestonestemp2.settitle2(TBFromProject2.Text)
                objmilestonestemp2.settitle3("")
            End If
            bNeedtoShowPreview = True
            ' Each successful pass sets the title's ExtraSpaceBelow to 1 and raises
            ' bNeedtoShowPreview before Refreshpictures, so the preview is redrawn with the new
            ' text.
            objmilestonestemp2.settitleproperty("ExtraSpaceBelow", 1)
            Refreshpictures()
        Catch ex As Exception
            str = "E1"
            Logerrormessage(str, "UpdateTitle")
        End Try
        objmilestonestemp2 = Nothing
        Exit Sub
    End Sub
    ''' <summary>
    ''' Reloads the boxes from the saved settings rather than the shared fields and applies them
    ''' without redrawing the preview. In user mode an empty saved first title is not sent, so the
    ''' chart keeps its current first line, while lines two and three are sent even when empty.
    ''' </summary>
    Public Sub UpdateTitle3() 'used to change sample chart 
        Dim objmilestonestemp2 As Object = objmilestonestemp
        MPCWizMain.FNname = "UpdateTitle3"
        MPCWizMain.FNname = "updatetitle"
        Dim theControl As System.Windows.Forms.TextBox
        Dim args() As Object
        Dim argsIndicate() As Boolean
        Dim str1 As String
        Dim str2 As String
        If Not Me.Visible Then
            objmilestonestemp2 = Nothing
            Exit Sub
        End If
        Try
            If MPCWizMain.iOverrideTitle = 1 Then 'change titles from whatever is in custom titles
                TBtitle1override.Text = Getregistrysetting("title1override", "")
                TBtitle2override.Text = Getregistrysetting("title2override", "")
                TBtitle3override.Text = Getregistrysetting("title3override", "")
                If TBtitle1override.Text <> "" And TBtitle1override.Text <> vbNullString Then
                    objmilestonestemp2.settitle1(TBtitle1override.Text)
                End If
                objmilestonestemp2.settitle2(TBtitle2override.Text)
                objmilestonestemp2.settitle3(TBtitle3override.Text)
            Else
                objmilestonestemp2.settitle1(TBFromProject1.Text)
                objmilestonestemp2.settitle2(TBFromProject2.Text)
                objmilestonestemp2.settitle3("")

            End If
        Catch ex As Exception
            str2 = "E1"
            Logerrormessage(str2, "UpdateTitle3")
        End Try
        objmilestonestemp2 = Nothing
        Exit Sub
    End Sub
    ''' <summary>
    ''' Same as UpdateTitle3 but ends with Refreshpictures, so the preview shows the reloaded
    ''' titles.
    ''' </summary>
    Public Sub Updatetitle2()
        MPCWizMain.FNname = "updatetitle2"
        Dim objmilestonestemp2 As Object = objmilestonestemp
        Dim theControl As System.Windows.Forms.TextBox
        Dim args() As Object
        Dim argsIndicate() As Boolean
        Dim str1 As String
        Dim str2 As String
        If Not Me.Visible Then
            objmilestonestemp2 = Nothing
            Exit Sub
        End If
        Try
            If MPCWizMain.iOverrideTitle = 1 Then 'change titles from whatever is in custom titles
                TBtitle1override.Text = Getregistrysetting("title1override", "")
                TBtitle2override.Text = Getregistrysetting("title2override", "")
                TBtitle3override.Text = Getregistrysetting("title3override", "")
                If TBtitle1override.Text <> "" And TBtitle1override.Text <> vbNullString Then
                    objmilestonestemp2.settitle1(TBtitle1override.Text)
                End If
                objmilestonestemp2.settitle2(TBtitle2override.Text)
                objmilestonestemp2.settitle3(TBtitle3override.Text)
            Else
                objmilestonestemp2.settitle1(TBFromProject1.Text)
                objmilestonestemp2.settitle2(TBFromProject2.Text)
                objmilestonestemp2.settitle3("")

            End If
            Refreshpictures()
        Catch ex As Exception
            str2 = "E1"
            Logerrormessage(str2, "updatetitle2")
        End Try
        objmilestonestemp2 = Nothing
        Exit Sub

    End Sub
    ''' <summary>
    ''' This handler and the BTN and TXT handlers below have no Handles clause; the WIZ buttons
    ''' further down are the wired ones.
    ''' </summary>
    Private Sub BTNMainMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        newformtoshow = FormMainWindow

        Shownewform(newformtoshow, Me)
    End Sub


    ''' <summary>
    ''' Each key release in any title box reapplies all three titles, so the sample chart follows
    ''' typing and the text is saved on every key.
    ''' </summary>
    Private Sub TBtitle1override_KeyUp(ByVal sender As Object, ByVal e As EventArgs) Handles TBtitle1override.KeyUp
        UpdateTitle()
    End Sub
    Private Sub TBtitle2override_KeyUp(ByVal sender As Object, ByVal e As EventArgs) Handles TBtitle2override.KeyUp
        UpdateTitle()
    End Sub
    Private Sub TBtitle3override_KeyUp(ByVal sender As Object, ByVal e As EventArgs) Handles TBtitle3override.KeyUp
        UpdateTitle()
    End Sub

    ''' <summary>
    ''' Runs on both check and uncheck: checking selects file mode 0, unchecking selects user mode
    ''' 1, and either way the mode is saved and the chart updated. Choosing the other option
    ''' therefore runs this handler and RBEntered's, and each calls UpdateTitle.
    ''' </summary>
    Private Sub RBFromProject_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBFromProject.CheckedChanged
        If RBFromProject.Checked Then
            RBEntered.Checked = False
            MPCWizMain.iOverrideTitle = 0
        Else
            MPCWizMain.iOverrideTitle = 1
        End If
        Saveregistrysetting("iOverrideTitle", CStr(MPCWizMain.iOverrideTitle))
        UpdateTitle()
    End Sub

    Private Sub BTNHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        HelpTopicName = "Microsoft_Project_Import_-_Let_the_wizard_guide_you.htm"
        Showthehelp(Me)
    End Sub
    ''' <summary>
    ''' Hides the page before MakeMPchart runs; unlike the wired Finish button, it asks for no
    ''' confirmation and does not reread the titles.
    ''' </summary>
    Private Sub BTNFinish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Hide()
        MakeMPchart()
    End Sub
    Private Sub BTNCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        CleanupAndEnd()
    End Sub

    ''' <summary>
    ''' For XML input it always returns to FormWizardChooseColumns, whatever the wizard path;
    ''' otherwise the previous page depends on wizardpath, and an unknown path leaves the user here.
    ''' Unlike BACKBUTTON_Click, it does not save the title boxes first.
    ''' </summary>
    Private Sub BTNBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim newformtoshow As Object
        If bIsFileXML Then
            newformtoshow = FormWizardChooseColumns
            Shownewform(newformtoshow, Me)
            Exit Sub
        End If

        Select Case wizardpath
            Case "builtin"
                If bShowSymbologyOptionsDialog Then
                    newformtoshow = FormWizardSymbologyOptions
                Else
                    newformtoshow = FormWizardChartTypes
                End If
            Case "wizard"
                newformtoshow = FormWizardStoplights
            Case "coded"
                newformtoshow = FormWizardChartTypes
            Case "customtemplate"
                newformtoshow = FormWizardChartTypes
            Case Else
                Exit Sub
        End Select
        Shownewform(newformtoshow, Me)
    End Sub
    Private Sub TXTNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        MPCWizMain.FNname = "frmtitle_NextButton_Click"
        Try

            If bFinalOptionsInitialized Then
                If Not bformatshowlegend Then
                    FormWizardLayout.CHKLegend.Enabled = False
                Else
                    FormWizardLayout.CHKLegend.Enabled = True
                End If
            End If
            Call Getcharttitleoptions()
            If WizardSymbologyType = "ganttbars-customsymbology" Or WizardSymbologyType = "ganttbars-customsymbology2" Then
                newformtoshow = FormWizardLayout
            Else
                newformtoshow = FormWizardAddText
            End If
            Shownewform(newformtoshow, Me)
        Catch ex As Exception
            Dim str As String = "E1"
            Logerrormessage(str, "frmtitle_NextButton_Click")
        End Try

    End Sub
    Private Sub TXTHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        HelpTopicName = "Microsoft_Project_Import_-_Let_the_wizard_guide_you.htm"
        Showthehelp(Me)
    End Sub
    Private Sub TXTFinish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Hide()
        MakeMPchart()
    End Sub
    Private Sub TXTCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        CleanupAndEnd()
    End Sub
    Private Sub TBtitle1override_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TBtitle1override.TextChanged
    End Sub



    ''' <summary>
    ''' Saves the title boxes before leaving so they survive going back. The XML check applies only
    ''' on the "wizard" path, where it swaps FormWizardStoplights for FormWizardChooseColumns;
    ''' "coded" and "customtemplate" both go to FormWizardChartTypes, and "builtin" goes to the
    ''' symbology options only when bShowSymbologyOptionsDialog is set. Any other path leaves the
    ''' user on this page.
    ''' </summary>
    Private Sub BACKBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZBACKBUTTON.Click
        Dim newformtoshow As Object
        Call Getcharttitleoptions()
        Select Case wizardpath
            Case "builtin"
                If bShowSymbologyOptionsDialog Then
                    newformtoshow = FormWizardSymbologyOptions
                Else
                    newformtoshow = FormWizardChartTypes
                End If
            Case "wizard"
                If bIsFileXML Then
                    newformtoshow = FormWizardChooseColumns
                Else
                    newformtoshow = FormWizardStoplights
                End If
            Case "coded"
                newformtoshow = FormWizardChartTypes
            Case "customtemplate"
                newformtoshow = FormWizardChartTypes
            Case Else
                Exit Sub
        End Select
        Shownewform(newformtoshow, Me)
    End Sub

    ''' <summary>
    ''' The layout page's legend checkbox is enabled to match bformatshowlegend, but only when
    ''' bFinalOptionsInitialized is True; the title boxes are saved before moving on.
    ''' </summary>
    Private Sub NEXTBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZNEXTBUTTON.Click
        MPCWizMain.FNname = "frmtitle_NextButton_Click"
        Try

            If bFinalOptionsInitialized Then
                If Not bformatshowlegend Then
                    FormWizardLayout.CHKLegend.Enabled = False
                Else
                    FormWizardLayout.CHKLegend.Enabled = True
                End If
            End If
            Call Getcharttitleoptions()

            ' Both custom-symbology Gantt types go straight to FormWizardLayout and skip
            ' FormWizardAddText; every other type, including an empty one, goes to
            ' FormWizardAddText.
            If WizardSymbologyType = "ganttbars-customsymbology" Or WizardSymbologyType = "ganttbars-customsymbology2" Then
                newformtoshow = FormWizardLayout
            Else
                newformtoshow = FormWizardAddText
            End If
            Shownewform(newformtoshow, Me)
        Catch ex As Exception
            Dim str As String = "E1"
            Logerrormessage(str, "frmtitle_NextButton_Click")
        End Try

    End Sub

    Private Sub HELPBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HelpTopicName = "Microsoft_Project_Import_-_Let_the_wizard_guide_you.htm"
        Showthehelp(Me)
    End Sub

    ''' <summary>
    ''' The page is hidden first, so it is off screen while CleanupAndEnd runs.
    ''' </summary>
    Private Sub CANCELBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZCANCELBUTTON.Click
        Me.Hide()
        CleanupAndEnd()
    End Sub

    Private Sub FINISHBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZFINISHBUTTON.Click
        ' If the user declines the confirmation, they stay on this page. The titles are reread
        ' here and applied to the sample chart before the form is hidden.
        If Not ConfirmMakeChart(Me) Then
            Exit Sub
        End If
        Call Getcharttitleoptions()
        UpdateTitle()
        Me.Hide()
        ' The project and the sample-chart object, now carrying the final titles, go to
        ' HandleFinishx together.
        Call HandleFinishx(objproject, objmilestonestemp)
        Exit Sub

    End Sub
    ''' <summary>
    ''' A second Load handler, separate from FormTitle_Load; MakeCard receives the form itself.
    ''' </summary>
    Private Sub FormWizardChartTitle_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        MakeCard(Me)
    End Sub
End Class
