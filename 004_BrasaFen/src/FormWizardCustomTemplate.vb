Imports BrasaFen

Public Class FormWizardCustomTemplate

    ''' <summary>
    ''' Indices 0 to 200, so at most 201 kept templates fit.
    ''' </summary>
    Public realcustomtemplatelist(200) As String
    Public nRealCustomTemplates As Integer
    Private ReadOnly numitemstodisplay As Integer
    Private ReadOnly xx As Integer

    Private nLen As Integer
    Private nPos As Integer
    Private tempstring As String


    Private lastcustomtemplate As String
    Private newformtoshow As Form

    '' one-shot captures to use for later

    ' CodeField from the MS Project import
    Private mTagCodeField As String = ""
    Private mTagCodeLength As Integer = 0
    Private mTagSabSymbology As String = ""
    Private mTagSabRow As String = ""
    Private mTagSabToolbox As String = ""
    Private mTagSabStatus As String = ""

    ''' <summary>
    ''' Closing the form ends the program the same way Cancel does.
    ''' </summary>
    Private Sub FormCustom1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CleanupAndEnd()
    End Sub

    Private Sub CaptureTagCodes()
        ' Pull the tag-import code settings out of MPCCodedFunctions into
        ' member variables so the screen label controls can reference them.
        Try
            mTagCodeField = Trim(If(CodeFieldforDynamicRollup, ""))
            mTagCodeLength = CompareCodeLength
            mTagSabSymbology = Trim(If(codedsymbolsandbarsSymbology, ""))
            mTagSabRow = Trim(If(codedsymbolsandbarsRowNumber, ""))
            mTagSabToolbox = Trim(If(codedsymbolsandbarsToolbox, ""))
            mTagSabStatus = Trim(If(codedsymbolsandbarsStatusField, ""))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Blank or any casing of "none" shows as "none".
    ''' </summary>
    Private Function TagFieldShown(v As String) As String
        ' "none" when the tag leaves this field empty; otherwise the
        ' upper-cased display form.
        If Len(v) < 1 OrElse LCase(v) = "none" Then
            Return "none"
        End If
        Return GetFullUpperCaseText(v, v)
    End Function

#Region "Tag settings / Finish Options"
    ''' <summary>
    ''' Order here is the contract with ApplyTagText; see the arrays there.
    ''' </summary>
    Private Function CaptureTagText() As String()
        ' Pull the wizard's symbol text/note settings into an array for
        ' later reference.
        Return New String() {
            MPCWizMain.StartSymbolTextLine1,
            MPCWizMain.StartSymbolTextLine2,
            MPCWizMain.StartSymbolTextLine3,
            MPCWizMain.FinishSymbolTextLine1,
            MPCWizMain.FinishSymbolTextLine2,
            MPCWizMain.FinishSymbolTextLine3,
            MPCWizMain.StartSymbolNoteField,
            MPCWizMain.FinishSymbolNoteField}
    End Function


    Private Sub ApplyTagText(tagText As String())

        ' A missing array or fewer than eight entries applies nothing.
        If tagText Is Nothing OrElse tagText.Length < 8 Then Return
        Dim comboboxes As ComboBox() = {CBStartSymbolTextLine1, CBStartSymbolTextLine2, CBStartSymbolTextLine3, CBFinishSymbolTextLine1, CBFinishSymbolTextLine2, CBFinishSymbolTextLine3, CBStartSymbolNote, CBfinishsymbolnote}
        Dim fieldNames As String() = {"StartSymbolTextLine1", "StartSymbolTextLine2", "StartSymbolTextLine3", "FinishSymbolTextLine1", "FinishSymbolTextLine2", "FinishSymbolTextLine3", "StartSymbolNote", "FinishSymbolNote"}
        For i As Integer = 0 To 7
            Dim v As String = Trim(If(tagText(i), ""))
            ' Blank and "none" entries leave the combo and its saved setting as they were.
            If Len(v) < 1 OrElse LCase(v) = "none" Then Continue For
            Try
                comboboxes(i).Text = GetFullUpperCaseText(v, v)
            Catch ex As Exception
            End Try
            ' Outside the Try, so the setting is saved even when setting the combo text fails.
            Saveregistrysetting(fieldNames(i), FixedUpText(v))
        Next

    End Sub

    ''  keeping custom code in sync with the screen:
    ''   enable all customization within a template screen
    Private Sub EnableAllTextAndNotes()
        Dim textAndNoteBoxes As ComboBox() = {CBStartSymbolTextLine1, CBStartSymbolTextLine2, CBStartSymbolTextLine3, CBFinishSymbolTextLine1, CBFinishSymbolTextLine2, CBFinishSymbolTextLine3, CBStartSymbolNote, CBfinishsymbolnote}
        For Each box As ComboBox In textAndNoteBoxes
            box.Enabled = True
        Next
    End Sub

    Private Sub ShowTemplateEcho()
        '' Decodes template name and code field for user transparency.
        Try
            LBLTemplateEcho.Text = ""
            LBLCodeFieldEcho.Text = ""

            Dim storedType As String = Trim(If(CustomTemplateType, ""))
            Dim fromType As String = FixedUpText(storedType)

            ' Template line: the original choice is shown so it is clear
            ' what was loaded.
            If Len(storedType) > 0 AndAlso LCase(storedType) <> "none" Then
                Dim fullName As String = Trim(If(GetFullUpperCaseText(storedType, storedType), ""))
                If Len(fullName) > 0 AndAlso LCase(fullName) <> "none" Then
                    LBLTemplateEcho.Text = "Original template: " & fullName
                End If
            End If

            ' Sab templates (codedsymbolsandbars / codedsymbolsandbars2) have 4 fields; all others get one code field.
            If fromType = "codedsymbolsandbars" OrElse fromType = "codedsymbolsandbars2" Then
                LBLCodeFieldEcho.Text = "Fields: symbology " & TagFieldShown(mTagSabSymbology) &
                    ", row " & TagFieldShown(mTagSabRow) &
                    ", toolbox " & TagFieldShown(mTagSabToolbox) &
                    ", status " & TagFieldShown(mTagSabStatus)
            ElseIf Len(mTagCodeField) > 0 AndAlso LCase(mTagCodeField) <> "none" Then
                ' Code length is shown only from 3 to 20 inclusive. A length of 12 adds "(code
                ' length 12)", while 2 or 25 adds nothing.
                LBLCodeFieldEcho.Text = "Code field: " & TagFieldShown(mTagCodeField) &
                    If(mTagCodeLength >= 3 AndAlso mTagCodeLength <= 20, "  (code length " & mTagCodeLength & ")", "")
            Else
                LBLCodeFieldEcho.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

    Private Sub Custom1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim x As Integer

        Dim tstring As String

        Dim starttag As String

        ''   Schedule-tag snapshot taken at load.  Used
        ''   below to put the tag text into the text/note controls
        Dim tagText As String() = Nothing

        LBLTemplateEcho.Text = ""
        LBLCodeFieldEcho.Text = ""

        MPCWizMain.FNname = "frmCustom1_Load"

        Try

            ' Stays False while the combo is filled and its Text is set, so
            ' CBcustomtemplate_SelectedIndexChanged ignores those changes and does not reload a
            ' template mid-load.
            bCustom1Initialized = False

            MPCWizMain.WhichMain = "customtemplate"
        Catch ex As Exception
            tstring = "E1"
            Logerrormessage(tstring, "frmCustom1_Load")
        End Try


        customtemplatestring = GetSetting("milestones", "cyvovex", "customtemplates", "none")


        ' A stored "none" or a blank string both mean no templates.
        If customtemplatestring = "none" OrElse Len(Trim(customtemplatestring)) = 0 Then

            nCustomTemplates = 0
        Else

            ' UBound counts the "|" separators, so the stored string is read as entries that each
            ' end in "|". For "C:\t\a.mpc|C:\t\b.mpc|" Split gives three pieces, UBound is 2 and
            ' both paths are scanned. A last entry with no trailing "|" is not counted.
            nCustomTemplates = UBound(Split(customtemplatestring, "|"))
        End If


        ' Starts at -1 so the first kept path lands at index 0. It ends as the index of the last
        ' kept path.
        nRealCustomTemplates = -1

        If nCustomTemplates > 0 Then

            Try

                ' this picks up the list of templates and keeps the ones that still exist

                customtemplatex = Split(customtemplatestring, "|")

                CBcustomtemplate.Items.Clear()

                For x = 0 To nCustomTemplates - 1

                    nLen = Len(customtemplatex(x))
                    nPos = InStrRev(customtemplatex(x), "\")
                    ' File name after the last backslash, shown in the combo. For "C:\t\a.mpc"
                    ' nLen is 10, nPos is 5 and Right keeps "a.mpc". With no backslash nPos is 0
                    ' and the whole entry is kept.
                    tempstring = Microsoft.VisualBasic.Right(customtemplatex(x), nLen - nPos)

                    Try

                        ' Each entry has its own Try, so one failing path is logged and skipped
                        ' without stopping the scan.
                        If BrasaFen.MPCAltezo.FileExistsCheck(customtemplatex(x)) = True Then


                            CBcustomtemplate.Items.Add(tempstring)


                            nRealCustomTemplates += 1

                            ' keep track of the total number of templates  to be found.
                            realcustomtemplatelist(nRealCustomTemplates) = customtemplatex(x)

                        End If

                    Catch ex As Exception

                        tstring = "Exception: " & ex.Message
                        Logerrormessage(tstring, "FormWizardCustomTemplate")
                    End Try

                Next


                ' loop back and put names into the templates for the kept  templates

                For x = 0 To nRealCustomTemplates
                    ' Compacts the kept paths to the front of customtemplatex in their original
                    ' order. With none kept, nRealCustomTemplates is -1 and the loop does not run.
                    customtemplatex(x) = realcustomtemplatelist(x)
                Next


                ' this is the total number of templates to be considered currently
                nCustomTemplates = nRealCustomTemplates + 1

                ' this is the currently highlighted template

                customptemplatename = customtemplatex(nCustomTemplates - 1)

                If objmilestonestemp Is Nothing Then
                    tstring = "object is nothing 1"
                    Logerrormessage(tstring, " frmCustom1_Load")

                End If

            Catch ex As Exception
                tstring = "E2"
                Logerrormessage(tstring, "frmCustom1_Load")
            End Try

        End If


        ' From here nCustomTemplates holds the number of kept templates, so the last kept one is
        ' at index nCustomTemplates - 1. With none kept it is 0, so this load is skipped, and the
        ' customtemplatex lookup above has already fallen into the Catch and logged E2.
        Try
            ''    when templates are found, read the most recent one (highest number)
            ''    to capture the defaults to be used from then on.

            If nCustomTemplates > 0 Then

                ' avoid hangs after 100000 templates, from the number being more than 5 digits

                If Len(customtemplatex(nCustomTemplates - 1)) > 5 Then
                    Call objmilestonestemp.loadfile(customtemplatex(nCustomTemplates - 1))
                Else
                    Call objmilestonestemp.loadfile(customtemplatex(0))
                End If

                PageSizeFromLoadedTemplate("custom", True)

            End If

            GetScheduleTags()
            ' Snapshot taken straight after GetScheduleTags, so ApplyTagText later uses the tag
            ' values as they stood at that point.
            tagText = CaptureTagText()
            CaptureTagCodes()
            CurrentCodesGetSet(2, Nothing)
            ''  this reports the template name as coded in the template.  it  is transferred to the chart once the
            '''   chart has been made and saved in memory and can report it again.

            MPCWizMain.ptemplatename = MPCWizMain.CustomTemplateType


            ' Recent options are restored except in
            ' line with the template contents.


            SetCustomWizardOptions()


            starttag = "iResetDateRangeCustomImport"

            ' Defaults to 1, so the reset box starts checked when nothing is saved.
            BrasaFen.MPCMain.iResetDateRangeCustomImport = Getregistrysettinginteger(starttag, "1")
            If BrasaFen.MPCMain.iResetDateRangeCustomImport = 1 Then
                CHKResetDateRange.Checked = True
            Else
                CHKResetDateRange.Checked = False
            End If


            bCustom1Initialized = True


            Refreshpictures()

            If nCustomTemplates > 0 Then

                lastcustomtemplate = customtemplatex(nCustomTemplates - 1)
                tempstring = CStr(CBcustomtemplate.Items(nCustomTemplates - 1))

            End If

            ' tempstring is the file name of the last kept template when one was kept, otherwise
            ' the member left by the scan loop.
            CBcustomtemplate.Text = tempstring


        Catch ex As Exception
            ' Any failure above is logged, and the options, template description and tag text
            ' steps below still run. Pictures are still refreshed and the form is still marked
            ' initialized, so later template picks are handled.
            tstring = "Exception: " & ex.Message
            Logerrormessage(tstring, "frmCustom1_Load")
        End Try

        ' This is the default from latest settings.
        SetCustomWizardOptions()
        ' This change is to the setup for the latest template chosen.
        DescribeLoadedTemplate()
        ' Reads the saved text/note settings into the enabled combos. ApplyTagText runs after it,
        ' so any tag value other than blank or "none" wins over the saved one.
        setcustomvalues()
        ''    when the custom template screen is revisited, always load in the latest template.

        customptemplatename = lastcustomtemplate

        EnableAllTextAndNotes()
        ' Must come after setcustomvalues, or the registry values would overwrite the tag text.
        ApplyTagText(tagText)
        ShowTemplateEcho()
LoadDone:
        Refreshpictures()

        bCustom1Initialized = True
    End Sub

    Private Sub BTNMainMenu_Click(sender As Object, e As EventArgs)
        '' close current form; show main window (legacy)
        newformtoshow = FormMainWindow
        Shownewform(newformtoshow, Me)
    End Sub

    Private Sub setcustomvalues()

        ResetDates = Getregistrysettinginteger("ResetDates", 0)

        StartSymbolTextLine1 = Getregistrysetting("StartSymbolTextLine1", "none")
        StartSymbolTextLine2 = Getregistrysetting("StartSymbolTextLine2", "none")
        StartSymbolTextLine3 = Getregistrysetting("StartSymbolTextLine3", "none")
        FinishSymbolTextLine1 = Getregistrysetting("FinishSymbolTextLine1", "none")
        FinishSymbolTextLine2 = Getregistrysetting("FinishSymbolTextLine2", "none")
        FinishSymbolTextLine3 = Getregistrysetting("FinishSymbolTextLine3", "none")
        FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "none")
        StartSymbolNoteField = Getregistrysetting("StartSymbolNote", "none")

        ' Disabled combos keep their current text.
        If CBStartSymbolTextLine1.Enabled Then CBStartSymbolTextLine1.Text = GetFullUpperCaseText(StartSymbolTextLine1, "none")
        If CBStartSymbolTextLine2.Enabled Then CBStartSymbolTextLine2.Text = GetFullUpperCaseText(StartSymbolTextLine2, "none")
        If CBStartSymbolTextLine3.Enabled Then CBStartSymbolTextLine3.Text = GetFullUpperCaseText(StartSymbolTextLine3, "none")
        If CBFinishSymbolTextLine1.Enabled Then CBFinishSymbolTextLine1.Text = GetFullUpperCaseText(FinishSymbolTextLine1, "none")
        If CBFinishSymbolTextLine2.Enabled Then CBFinishSymbolTextLine2.Text = GetFullUpperCaseText(FinishSymbolTextLine2, "none")
        If CBFinishSymbolTextLine3.Enabled Then CBFinishSymbolTextLine3.Text = GetFullUpperCaseText(FinishSymbolTextLine3, "none")
        If CBfinishsymbolnote.Enabled Then CBfinishsymbolnote.Text = GetFullUpperCaseText(FinishSymbolNoteField, "none")
        If CBStartSymbolNote.Enabled Then CBStartSymbolNote.Text = GetFullUpperCaseText(StartSymbolNoteField, "none")


        SyncCriticalBoxFromTag()
        SyncSummaryBarsFromTag()

    End Sub

    Private Sub Getcustomoptions()

        If CHKResetDateRange.Checked = True Then
            ResetDates = 1
        Else
            ResetDates = 0
        End If


        If CBStartSymbolTextLine1.Enabled Then


            Dim wastextx As String
            Dim wastextx2 As String

            ' The combo keeps the text as typed, and the wizard field gets the FixedUpText form.
            wastextx = CBStartSymbolTextLine1.Text
            wastextx2 = FixedUpText(wastextx)
            CBStartSymbolTextLine1.Text = wastextx
            MPCWizMain.StartSymbolTextLine1 = wastextx2

        End If

        If CBStartSymbolTextLine2.Enabled Then


            Dim wastextx As String
            Dim wastextx2 As String

            wastextx = CBStartSymbolTextLine2.Text
            wastextx2 = FixedUpText(wastextx)
            CBStartSymbolTextLine2.Text = wastextx
            MPCWizMain.StartSymbolTextLine2 = wastextx2

        End If


        If CBStartSymbolTextLine3.Enabled Then

            Dim wastextx As String
            Dim wastextx2 As String

            wastextx = CBStartSymbolTextLine3.Text
            wastextx2 = FixedUpText(wastextx)
            CBStartSymbolTextLine3.Text = wastextx
            MPCWizMain.StartSymbolTextLine3 = wastextx2

        End If

        If CBFinishSymbolTextLine1.Enabled Then


            Dim wastextx As String
            Dim wastextx2 As String

            wastextx = CBFinishSymbolTextLine1.Text
            wastextx2 = FixedUpText(wastextx)
            CBFinishSymbolTextLine1.Text = wastextx
            MPCWizMain.FinishSymbolTextLine1 = wastextx2

        End If


        If CBFinishSymbolTextLine2.Enabled Then


            Dim wastextx As String
            Dim wastextx2 As String

            wastextx = CBFinishSymbolTextLine2.Text
            wastextx2 = FixedUpText(wastextx)

            CBFinishSymbolTextLine2.Text = wastextx
            MPCWizMain.FinishSymbolTextLine2 = wastextx2

        End If


        If CBFinishSymbolTextLine3.Enabled Then


            Dim wastextx As String
            Dim wastextx2 As String

            wastextx = CBFinishSymbolTextLine3.Text
            wastextx2 = FixedUpText(wastextx)
            CBFinishSymbolTextLine3.Text = wastextx
            MPCWizMain.FinishSymbolTextLine3 = wastextx2


        End If

        If CBfinishsymbolnote.Enabled Then

            Dim wastextx As String
            Dim wastextx2 As String

            wastextx = CBfinishsymbolnote.Text
            wastextx2 = FixedUpText(wastextx)
            CBfinishsymbolnote.Text = wastextx
            MPCWizMain.FinishSymbolNoteField = wastextx2

        End If

        If CBStartSymbolNote.Enabled Then

            Dim wastextx As String
            Dim wastextx2 As String

            wastextx = CBStartSymbolNote.Text
            wastextx2 = FixedUpText(wastextx)


            CBStartSymbolNote.Text = wastextx
            MPCWizMain.StartSymbolNoteField = wastextx2


        End If


        ' Disabled combos leave their wizard fields unchanged, but those fields are still saved
        ' below.
        Saveregistrysetting("FinishSymbolNote", MPCWizMain.FinishSymbolNoteField)
        Saveregistrysetting("StartSymbolNote", MPCWizMain.StartSymbolNoteField)


        Saveregistrysetting("StartSymbolTextLine1", MPCWizMain.StartSymbolTextLine1)
        Saveregistrysetting("StartSymbolTextLine2", MPCWizMain.StartSymbolTextLine2)
        Saveregistrysetting("StartSymbolTextLine3", MPCWizMain.StartSymbolTextLine3)
        Saveregistrysetting("ResetDates", ResetDates)
        Saveregistrysetting("FinishSymbolTextLine1", MPCWizMain.FinishSymbolTextLine1)
        Saveregistrysetting("FinishSymbolTextLine2", MPCWizMain.FinishSymbolTextLine2)
        Saveregistrysetting("FinishSymbolTextLine3", MPCWizMain.FinishSymbolTextLine3)

        ' ensure they are "available" before saving the result.
        If RBProjectSummaryBars.Enabled Then MPCWizMain.iAddProjectSummaryBars = If(RBProjectSummaryBars.Checked, 1, 0)
        ' Saved even when the radio is disabled, in which case the earlier value is kept.
        Saveregistrysetting("iAddProjectSummaryBars", MPCWizMain.iAddProjectSummaryBars)
        ' Persist the user's selection in the persistent slot too.
        SaveSummaryBarsChoice()

        ' same for critical red.
        If CHKColorCriticalTasksRed.Enabled Then MPCWizMain.icriticaltasksRed = If(CHKColorCriticalTasksRed.Checked, 1, 0)
        Saveregistrysetting("icriticaltasksred", MPCWizMain.icriticaltasksRed)
        SaveCriticalChoice()

    End Sub

    Private Sub SaveCriticalChoice()

        ''  Push the choice to the legacy registry slots used (thus far) 
        ''   to draw the chart.
        Try
            ' When enabled, the box writes "1" or "0" to all three keys. When disabled and locked
            ' on, all three get "1". When disabled and not locked, only customcriticalred is set
            ' to "-1", and the other two keys keep their last values.
            If CHKColorCriticalTasksRed.Enabled Then
                Dim v As String = If(CHKColorCriticalTasksRed.Checked, "1", "0")
                Saveregistrysetting("customcriticalred", v)
                Saveregistrysetting("showcriticalpath", v)
                Saveregistrysetting("icriticallinksred", v)
            Else
                ''  For tag-locked types maintain whatever the locked state is.
                If CriticalLockedOn() Then
                    Saveregistrysetting("customcriticalred", "1")
                    Saveregistrysetting("showcriticalpath", "1")
                    Saveregistrysetting("icriticallinksred", "1")
                Else
                    ''   not locked on: clear the setting so downstream
                    ''   code doesn't think it's on
                    Saveregistrysetting("customcriticalred", "-1")
                End If

            End If
        Catch ex As Exception
            Logerrormessage("E1", "SaveCriticalChoice")
        End Try

    End Sub

    Private Sub SyncCriticalBoxFromTag()

        ' open the tab with the critical path choice reflected from the tag
        Try
            If CHKColorCriticalTasksRed.Enabled Then
                ' Assigning Checked raises CHKColorCriticalTasksRed_CheckedChanged when the value
                ' changes.
                CHKColorCriticalTasksRed.Checked = (MPCWizMain.icriticaltasksRed = 1)
            Else
                CHKColorCriticalTasksRed.Checked = CriticalLockedOn()
            End If
            SaveCriticalChoice()
        Catch ex As Exception
            Logerrormessage("E1", "SyncCriticalBoxFromTag")
        End Try
    End Sub


    Private Function CriticalLockedOn() As Boolean

        Dim basetype As String
        basetype = If(MPCWizMain.CustomTemplateType, "")
        ' Only the criticalpathonly type locks critical red on.
        Return FixedUpText(basetype) = "criticalpathonly"

    End Function

    Private Sub SaveSummaryBarsChoice()
        ' save choice for the persistent registry slot.
        Try
            ' "-1" marks that the summary bar choice was not available on this page.
            If RBProjectSummaryBars.Enabled Then
                Saveregistrysetting("customsummarybars",
                                    If(RBProjectSummaryBars.Checked, "1", "0"))
            Else
                ''  Clear the currently saved choice as well.
                Saveregistrysetting("customsummarybars", "-1")
            End If

        Catch ex As Exception
            Logerrormessage("E1", "SaveSummaryBarsChoice")
        End Try
    End Sub

    Private Sub SyncSummaryBarsFromTag()

        Dim wasbars As Integer
        Try
            ' Summary bar choice from the schedule tag; when the tag has none,
            ' fall back to the last saved choice.  Critical red forces project bars.
            If RBProjectSummaryBars.Enabled Then
                wasbars = ScheduleTagSummaryBars(objmilestonestemp)
                ' Any tag value other than 0 or 1 means no choice in the tag, so the saved choice
                ' is used, defaulting to 0.
                If wasbars <> 0 AndAlso wasbars <> 1 Then
                    wasbars = Getregistrysettinginteger("iAddProjectSummaryBars", 0)
                End If
                ' Checked critical red overrides both the tag and the saved choice.
                If CHKColorCriticalTasksRed.Enabled AndAlso CHKColorCriticalTasksRed.Checked Then
                    wasbars = 1
                End If
                If wasbars = 1 Then
                    RBProjectSummaryBars.Checked = True
                Else
                    RBMilestonesSummaryBars.Checked = True
                End If
                MPCWizMain.iAddProjectSummaryBars = If(RBProjectSummaryBars.Checked, 1, 0)
            End If
            EnforceProjectBarsForCritical()
            SaveSummaryBarsChoice()
        Catch ex As Exception
            Logerrormessage("E1", "SyncSummaryBarsFromTag")
        End Try
    End Sub

    Private Sub EnforceProjectBarsForCritical()

        ' Project Summary Bars is the only choice that makes critical path red
        ' visible, so select it whenever critical red is on
        Try
            ' When project bars are not available, both radio buttons are left untouched.
            If Not RBProjectSummaryBars.Enabled Then Return
            RBMilestonesSummaryBars.Enabled = True
            If CHKColorCriticalTasksRed.Enabled AndAlso CHKColorCriticalTasksRed.Checked AndAlso
               Not RBProjectSummaryBars.Checked Then
                ' Checking this raises both radio handlers. The milestones handler only clears
                ' critical red when milestones is checked, so this does not loop back.
                RBProjectSummaryBars.Checked = True
            End If
        Catch ex As Exception
            Logerrormessage("E1", "EnforceProjectBarsForCritical")
        End Try
    End Sub

    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click

    End Sub

    Private Sub CHKColorCriticalTasksRed_CheckedChanged(sender As Object, e As EventArgs) Handles CHKColorCriticalTasksRed.CheckedChanged

        ' Keeps the registry slots and the summary bar choice in step with the box on every
        ' change.
        MPCWizMain.icriticaltasksRed = Getcheckboxvalue(CHKColorCriticalTasksRed, "icriticaltasksred")
        SaveCriticalChoice()
        EnforceProjectBarsForCritical()
        SaveSummaryBarsChoice()

        FormWizardSymbologyOptions.Setcriticalred()

    End Sub

    Private Sub DescribeLoadedTemplate()

        ' Fill the RTB with a summary of
        ' what has been set up based on the loaded template.

        Dim wastype As String
        Dim wasbasetype As String
        Dim wastext As String
        Dim wasdescribe As String


        Try

            wastype = If(MPCWizMain.CustomTemplateType, "")
            wasbasetype = FixedUpText(wastype)

            ' A blank type shows the fixed message, and Exit Try skips the rest.
            If Len(Trim(wasbasetype)) < 1 Then
                RTBAboutTheTemplate.Text = "No template details are recorded in this file."
                Exit Try
            End If

            If TemplateIsCoded(wasbasetype) Then
                wastext = "This is a swimlane template.  To use it, pick swimlane on the main window " &
                    "and choose Get Template to load the swimlane template there."
            Else
                wastext = "This template is based on the following template name:  " &
                    GetFullUpperCaseText(wasbasetype, wasbasetype)
            End If

            wasdescribe = ChartTypeDescription(wasbasetype)
            If Len(Trim(wasdescribe)) > 0 Then
                wastext = wastext & ControlChars.CrLf & ControlChars.CrLf & wasdescribe
            End If

            RTBAboutTheTemplate.Text = wastext

        Catch ex As Exception
            wastype = "E1"
            Logerrormessage(wastype, "DescribeLoadedTemplate")
        End Try

    End Sub

    Private Function TemplateIsCoded(basetype As String) As Boolean
        ' true for any coded* template or the two with an MS Project code field
        Return basetype.StartsWith("coded") OrElse
               basetype = "birdsonthewire" OrElse
               basetype = "dynamicrollup"
    End Function


    Private Sub CBcustomtemplate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcustomtemplate.SelectedIndexChanged


        ''   wizard pages lead you at times to pick different templates.  Each template
        ''   that is saved can have option settings saved with it as custom settings.

        Dim ncustomtemplate As Integer
        Dim tstring As String
        Dim wasscale As Double
        Dim tagText As String()

        MPCWizMain.FNname = "frmcustom1_customtemplate_selectIndexchanged"

        bNeedtoShowPreview = True

        ' Ignores selection changes made while the form is loading.
        If bCustom1Initialized Then

            ncustomtemplate = CBcustomtemplate.SelectedIndex

            ' 0 means no template was kept during load.
            If nCustomTemplates > 0 Then


                ' Set from the display text first, so that if the lookup or the load below fails,
                ' the not-found message still names the chosen template.
                customptemplatename = CBcustomtemplate.Text


                Try

                    objmilestonestemp.refresh()
                    ' SelectedIndex lines up with customtemplatex because the combo items were
                    ' added in the same order that the kept paths were copied to the front of
                    ' customtemplatex during load.
                    customptemplatename = customtemplatex(ncustomtemplate)
                    objmilestonestemp.loadfile(customptemplatename)

                    PageSizeFromLoadedTemplate("custom", True)

                    ' whenever the template changes, store settings from it.
                    GetScheduleTags()
                    tagText = CaptureTagText()
                    CaptureTagCodes()
                    ' each chart template file has a designation of the whatcode file to use in subsequent charts.
                    '    Identify that whatcode here early in the process of making a new chart.
                    CurrentCodesGetSet(2, Nothing)

                    ' chart settings, set when choosing each template
                    MPCWizMain.valuesetalignment = objmilestonestemp.getvaluesetdatealignment()


                    wasscale = Smartstringtodouble(objmilestonestemp.getpageheight())
                    Dim waswidth As Double = Smartstringtodouble(objmilestonestemp.getpagewidth())

                    MPCWizMain.pagesizey = wasscale
                    MPCWizMain.pagesizex = waswidth

                    ' this is more than just a user setting - it changes with the template
                    ' templates have different alignments for dates on valuesets.


                    SetTheCurrentDate("reset", objmilestones)


                    SetCustomWizardOptions()

                    DescribeLoadedTemplate()

                    EnableAllTextAndNotes()
                    ApplyTagText(tagText)
                    ShowTemplateEcho()
                    SyncCriticalBoxFromTag()
                    SyncSummaryBarsFromTag()


                    ' unless the template is one of these coded types, set up
                    '    red line on critical path.

                    If MPCWizMain.ptemplatename <> "codedsymbolsandbars" And MPCWizMain.ptemplatename <> "codedoutlined" Then
                        ' Skipped for the two coded types named in the If.
                        FormWizardSymbologyOptions.Setcriticalred()
                    End If


                    tstring = "currentcustomtemplate"

                    Saveregistrysetting(tstring, customptemplatename)
                    Refreshpictures()


                Catch ex As Exception

                    tstring = "E1"
                    Logerrormessage(tstring, "frmcustom1_customtemplate_selectIndexchanged")
                    ' Any failure while switching templates ends with the not-found message.
                    GoTo LABEL1
                End Try

            Else

                objmilestonestemp.displaymessagebox("No custom templates can be found.")

                newformtoshow = FormMainWindow
                Shownewform(newformtoshow, Me)

                Exit Sub

LABEL1:
                objmilestonestemp.displaymessagebox("Template: " & customptemplatename & " not found.")

            End If
        End If
    End Sub

    Private Sub RBProjectSummaryBars_CheckedChanged(sender As Object, e As EventArgs) Handles RBProjectSummaryBars.CheckedChanged
        If RBProjectSummaryBars.Checked Then
            MPCWizMain.iAddProjectSummaryBars = 1
        Else
            MPCWizMain.iAddProjectSummaryBars = 0
        End If
        SaveSummaryBarsChoice()
    End Sub

    Private Sub RBMilestonesSummaryBars_CheckedChanged(sender As Object, e As EventArgs) Handles RBMilestonesSummaryBars.CheckedChanged
        ' Mirrors the project bars handler. Both fire on a switch and write the same value.
        If Not RBMilestonesSummaryBars.Checked Then
            MPCWizMain.iAddProjectSummaryBars = 1
        Else
            MPCWizMain.iAddProjectSummaryBars = 0
        End If
        ' a non-project-bars choice cancels the project-bars-driven critical path.
        Try
            If RBMilestonesSummaryBars.Checked AndAlso
               CHKColorCriticalTasksRed.Enabled AndAlso CHKColorCriticalTasksRed.Checked Then
                ' This raises the critical red handler. With critical red now unchecked,
                ' EnforceProjectBarsForCritical leaves milestones selected.
                CHKColorCriticalTasksRed.Checked = False
            End If

        Catch ex As Exception
        End Try
        SaveSummaryBarsChoice()
    End Sub

    Private Sub HandleNext()

        ' back up properly, per the template - some options are dependent on template selection.

        Dim wasbasetype As String
        wasbasetype = FixedUpText(MPCWizMain.CustomTemplateType)

        Getcustomoptions()

        ' show custom options for anything but these templates
        If wasbasetype = "codedpresentationtimeline" Or
                wasbasetype = "birdsonthewire" Or
                wasbasetype = "codedganttchart" Or
                wasbasetype = "codedfinishdates" Or
                wasbasetype = "codedfinishdates2" Or
                wasbasetype = "dynamicrollup" Or
                wasbasetype = "codedganttbars" Then

            ' Arriving from this page, the swimlane coded type stays fixed to the loaded template.
            If MPCWizMain.WhichMain = "customtemplate" Then
                FormWizardSwimLane.CBcodedtype.Enabled = False
            Else
                FormWizardSwimLane.CBcodedtype.Enabled = True
            End If

            newformtoshow = FormWizardSwimLane
        Else
            newformtoshow = FormWizardCustomOptions
        End If

        Shownewform(newformtoshow, Me)


    End Sub

    Private Sub HandleFinish()
        Me.Hide()
        MPCWizMain.FNname = "charttext_Finish_Click"

        Getcustomoptions()

        ' make the chart in a CHART form

        MPCMainA.MakeMPchart()

    End Sub

    Private Sub HandleCancel()
        ' CLOSE MILESTONES

        Me.Hide()

        CleanupAndEnd()

    End Sub

    Private Sub HandleHelp()

        ''   pick the help topic that fits the type of template loaded.

        Dim savedtemplatetype As String = ""
        Dim mybasetype As String


        savedtemplatetype = If(MPCWizMain.CustomTemplateType, "")
        mybasetype = FixedUpText(savedtemplatetype)

        If Len(Trim(mybasetype)) > 0 AndAlso TemplateIsCoded(mybasetype) Then
            HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
        Else
            HelpTopicName = "Microsoft_Project_Import_-_Custom_Project_import_templates.htm"
        End If

        Showthehelp(Me)

    End Sub

    Private Sub HandleBack()
        ' back to the main window
        newformtoshow = FormMainWindow
        Shownewform(newformtoshow, Me)

    End Sub

    Private Sub TXTBack_Click(sender As Object, e As EventArgs)
        HandleBack()
    End Sub
    Private Sub TXTHelp_Click(sender As Object, e As EventArgs)
        HandleHelp()
    End Sub
    Private Sub TXTCancel_Click(sender As Object, e As EventArgs)
        HandleCancel()
    End Sub
    Private Sub TXTFinish_Click(sender As Object, e As EventArgs)
        HandleFinish()
    End Sub

    Private Sub BACKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZBACKBUTTON.Click
        HandleBack()
    End Sub

    Private Sub FINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        ' Getcustomoptions must run before HandleFinishx so the chart is built from, and the
        ' registry holds, the settings on this page.
        If ConfirmMakeChart(Me) Then
            Me.Hide()
            MPCWizMain.FNname = "charttext_Finish_Click"

            ' go and catch the settings on this last screen...
            Getcustomoptions()
            ' ... and then make the chart
            HandleFinishx(objproject, objmilestonestemp)
        End If
    End Sub

    Private Sub CANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        HandleCancel()
    End Sub

    Private Sub HELPBUTTON_Click(sender As Object, e As EventArgs) Handles HelpButton.Click

        HandleHelp()

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Runs in addition to Custom1_Load; both handle Load.
    ''' </summary>
    Private Sub FormWizardCustomTemplate_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        MakeCard(Me)
    End Sub

End Class
