' Runs the wizard page where the user picks a chart symbology and sees a preview of it. The page
' loads a matching .mlr template into objmilestonestemp, reapplies the user's column picks and
' legend setting, and redraws the preview. Nearly all state lives in shared globals and registry
' settings: WizardSymbologyType, WhichSymbologyToolbox and the bChooseSymbologyInitialized flag,
' which every event handler checks before acting. Load fills the symbology list and restores
' optional-symbol settings from the registry. Shown and VisibleChanged reload the template and
' redraw on each arrival, and Next, Back, Finish and Cancel hand control to other wizard forms or
' end the run.
Option Strict Off
Option Explicit On
Imports BrasaFen
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Partial Public Class FormWizardChooseSymbology
    Inherits System.Windows.Forms.Form
    Private Declare Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer
    Const HH_DISPLAY_TOPIC As Integer = &H0
    Const HH_HELP_CONTEXT As Integer = &HF
    Dim whichsym As Integer
    Dim whichconn As Integer
    ''' <summary>
    ''' Holds the wizard form that Shownewform opens next, chosen by the button handlers just before
    ''' the call.
    ''' </summary>
    Dim newwindowtoshow As System.Windows.Forms.Form
    ''' <summary>
    ''' True while VisibleChanged reloads the template. LoadTemplateForWizardAndApplySettings writes
    ''' CBsymbology.Text, and this flag stops that write from re-entering
    ''' CBsymbology_SelectedIndexChanged.
    ''' </summary>
    Dim mReloadingOnArrival As Boolean = False
    ''' <summary>
    ''' The flag keeps CB_Icon_SelectedIndexChanged from saving the transient selections made while
    ''' the list is being rebuilt.
    ''' </summary>
    Private mLoadingIconField As Boolean  ' true while RestoreIconField repopulates CB_Icon

    ''' <summary>
    ''' Closing this page ends the whole run through CleanupAndEnd, not just this form.
    ''' </summary>
    Private Sub FormChooseSymbology_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CleanupAndEnd()
    End Sub

    Private Sub FormChooseSymbology_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim targetPage As String
        Dim theerror As Exception
        Dim errorname As String
        Dim x1 As Integer
        Dim y1 As Integer
        ' Cleared first so that handlers fired while the combo box and controls are filled below
        ' all skip their work; it is set again only after the list and settings are ready.
        bChooseSymbologyInitialized = False
        ' In wizard mode the template for the saved symbology must be loaded before the first
        ' preview, because ShowPreview3 draws from it.
        If (WhichMain = "wizard") Then
            LoadTemplateForWizardAndApplySettings()
        End If
        BTNOptionalSymbols.Hide()
        ' The optional-symbols button applies only to the custom Gantt variants, so it stays
        ' hidden for every other type.
        If (WizardSymbologyType = "ganttbars-custom" _
                Or WizardSymbologyType = "ganttbars-customsymbology" _
                Or WizardSymbologyType = "ganttbars-customsymbology2" _
                Or WizardSymbologyType = "ganttbars-custom2") Then
            BTNOptionalSymbols.Show()

        End If

        Call ShowPreview3()

        ' XML project files get a shorter list that leaves out spacesaver and the presentation
        ' timeline.
        If bIsFileXML = True Then
            CBsymbology.Items.Clear()

            CBsymbology.Items.Add("Gantt bars - current")
            CBsymbology.Items.Add("Gantt bars - current and baseline")
            CBsymbology.Items.Add("Gantt bars - custom symbology")
            CBsymbology.Items.Add("Milestones - finish dates")
            CBsymbology.Items.Add("Milestones - finish and baseline")
            CBsymbology.Items.Add("Milestones - finish dates rolled up")
            CBsymbology.Items.Add("Milestones - finish dates scattered")
        Else
            CBsymbology.Items.Clear()
            CBsymbology.Items.Add("Gantt bars - current")
            CBsymbology.Items.Add("Gantt bars - current and baseline")
            CBsymbology.Items.Add("Gantt bars - spacesaver")
            CBsymbology.Items.Add("Gantt bars - custom symbology")
            CBsymbology.Items.Add("Milestones - finish dates")
            CBsymbology.Items.Add("Milestones - finish and baseline")
            CBsymbology.Items.Add("Milestones - finish dates rolled up")
            CBsymbology.Items.Add("Milestones - finish dates scattered")
            CBsymbology.Items.Add("Summary - presentation timeline")


        End If
        FNname = "frmChooseSymbology_Load"
        numberofvaluesetsonDataGraph1 = 0
        numberofvaluesetsonDataGraph2 = 0

        Try
            Call MoveTheForm(Me)
        Catch theerror
            errorname = "E1"
            Logerrormessage(errorname, "frmChooseSymbology_Load")
        End Try
        FNname = "load choosesymbology"

        ' A pending iOptionalSymbology of 2 or 3 selects the matching radio button on
        ' FormOptionalSymbology. It is then zeroed and later reloaded from the registry, so a
        ' value of 0 or 1 leaves both radios as they are.
        Select Case iOptionalSymbology
            Case 2
                FormOptionalSymbology.RBShowOptionAndNormal.Checked = True
            Case 3
                FormOptionalSymbology.RBShowThisSymbologyOnly.Checked = True
        End Select
        iOptionalSymbology = 0

        bChooseSymbologyInitialized = True
        bNeedtoShowPreview = True

        ' Reads ten optional-symbol slots. The text key carries an extra "1" before the index, so
        ' x1 = 1 reads "ganttoptionalSymbolText11" and x1 = 10 reads "ganttoptionalSymbolText110",
        ' while the type and field keys read "GanttOptionalSymbolsType1" and so on.
        For x1 = 1 To 10
            targetPage = "ganttoptionalSymbolText1" & x1
            ganttoptionalSymbolText(x1) = Getregistrysetting(targetPage, "none")
            targetPage = "GanttOptionalSymbolsType" & x1
            ganttoptionalsymbolstype(x1) = Getregistrysettinginteger(targetPage, "1")
            targetPage = "GanttOptionalSymbolsField" & x1
            ganttoptionalsymbolsField(x1) = Getregistrysetting(targetPage, "none")
        Next

        ganttoptionalsymbolsdatestatusfield = Getregistrysetting("ganttoptionalsymbolsdatestatusfield", "none")
        ganttoptionalsymbolsnumericstatusfield = Getregistrysetting("ganttoptionalsymbolsnumericstatusfield", "none")

        ' Five optional-bar visibility flags, each off (0) unless saved otherwise.
        For y1 = 1 To 5
            targetPage = "GanttShowOptionalBar" & y1
            Ganttshowoptionalbar(y1) = Getregistrysettinginteger(targetPage, "0")
        Next

        iOptionalSymbology = Getregistrysettinginteger("optionalsymbology", "0")
        Call ShowPreview3()

        Call SetDateFields()


    End Sub
    ''' <summary>
    ''' Loads the numbered template for the current symbology set and redraws the preview pictures.
    ''' It does nothing until the page has finished loading.
    ''' </summary>
    Sub Showsymbologypic()
        Dim myTemplateName As String
        Dim whichsymbology As Integer
        Dim loadresult As Object

        FNname = "showsymbologypic"
        Milestoneslog("in Showsymbologypic, called from function " & CallerName())
        If bChooseSymbologyInitialized = True Then
            FNname = "showsymbologypic"
            whichsymbology = Updownsymbologyset.Value
            ' An out-of-range set number wraps to 1, not to the maximum; with maxsymbologychoices
            ' = 6, a value of 7 loads set 1. HandleNext instead maps out-of-range values to the
            ' maximum.
            If whichsymbology < 1 Then whichsymbology = 1
            If whichsymbology > maxsymbologychoices Then whichsymbology = 1
            WhichSymbologyToolbox = whichsymbology
            ' Only the two plain Gantt types have numbered sets. Set 3 gives "Ganttwizard3.mlr";
            ' Trim removes the leading space that Str(3) produces.
            If LCase(WizardSymbologyType) = "ganttbars-current" Then
                myTemplateName = "Ganttwizard" & Trim(Str(whichsymbology)) & ".mlr"

                standardtemplatesfolder = objmilestonestemp.getstandardtemplatesfolder()
                templatefilename = sysfolder & "msp\" & myTemplateName
                loadresult = SmartStringToInt(objmilestonestemp.LoadFileAsTemplate(templatefilename), 1)

                ' Order matters: page size and baseline colours are taken from the freshly loaded
                ' template, then the user's column picks are laid over it so they replace the
                ' template's columns.
                Call PageSizeFromLoadedTemplate(templatefilename, False)

                Call CaptureBaselineColorTheme(objmilestonestemp)

                ApplyColumnPicksToTemplate()
            End If

            If LCase(WizardSymbologyType) = "ganttbars-currentandbaseline" Then
                myTemplateName = "Ganttplusbaselinewizard" & Trim(Str(whichsymbology)) & ".mlr"

                standardtemplatesfolder = objmilestonestemp.getstandardtemplatesfolder()
                templatefilename = sysfolder & "msp\" & myTemplateName
                loadresult = SmartStringToInt(objmilestonestemp.LoadFileAsTemplate(templatefilename), 1)

                Call PageSizeFromLoadedTemplate(templatefilename, False)

                Call CaptureBaselineColorTheme(objmilestonestemp)

                ApplyColumnPicksToTemplate()
            End If

            ' For current-only Gantt bars, the baseline that the shared template may contain is
            ' hidden before the refresh.
            If LCase(WizardSymbologyType) = "ganttbars-current" Then

                objmilestonestemp.setmiscproperty("Hidebaseline", 1)

                objmilestonestemp.refresh()
            End If
            Call Refreshpictures()
        End If
    End Sub

    ''' <summary>
    ''' The second custom variant opens the optional-symbology dialog, and the other custom variants
    ''' open the custom-constructs editor.
    ''' </summary>
    Private Sub BTNOptionalSymbols_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNOptionalSymbols.Click
        If bChooseSymbologyInitialized = True Then
            If WizardSymbologyType = "ganttbars-customsymbology2" Then
                newwindowtoshow = FormOptionalSymbology
            Else
                newwindowtoshow = FormCustomConstructs
            End If

            Call Shownewform(newwindowtoshow, Me)

        End If
    End Sub

    Private Sub CBsymbology_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBsymbology.SelectedIndexChanged
        If bChooseSymbologyInitialized = True AndAlso Not mReloadingOnArrival Then
            ' A symbology change invalidates the chosen colour theme, but the theme page's combo
            ' box is touched only if that page has been initialized.
            If bFinalOptions2Initialized Then
                FormWizardColorTheme.CBcolortheme.Text = "none"
            End If

            ' Each symbology has its own numbered sets, so the set spinner restarts at 1.
            Updownsymbologyset.Value = 1
            ' WizardSymbologyType briefly holds the display text. The registry gets the
            ' FixedUpText form, which LoadTemplateForWizardAndApplySettings reads back and matches
            ' against its lowercase keys in wizard mode.
            WizardSymbologyType = CBsymbology.Text
            bNeedtoShowPreview = True

            Call SetControlsForWizard()

            Call Saveregistrysetting("WizardSymbologyType", FixedUpText(CBsymbology.Text))

            ' Show/hide roll-up checkbox and icon-field dropdown before the
            ' preview renders.
            ShowRollUpForSymbology()

            If WhichMain = "wizard" Then
                Call LoadTemplateForWizardAndApplySettings()
            End If
            Call ShowPreview3()
        End If
    End Sub

    ''' <summary>
    ''' Reads the saved symbology from the registry and normalizes it. It then sets the combo text,
    ''' the template name and control visibility for that type, and loads the template with page
    ''' size, baseline colours, column picks and legend height applied.
    ''' </summary>
    Sub LoadTemplateForWizardAndApplySettings()
        Dim myTemplateName As String
        Dim tempstring As String
        FNname = "LoadTemplateForWizardAndApplySettings"

        ' Fallback template name, used when the saved type matches none of the cases below.
        myTemplateName = "ganttwizard.mlr"
        tempstring = Getregistrysetting("WizardSymbologyType", "ganttbars-current")
        WizardSymbologyType = FixedUpText(tempstring)

        ' Retired types are mapped to their replacements and written back, so every later read
        ' sees the replacement.
        Select Case WizardSymbologyType

            Case "ganttbars-compactsequential", "ganttbars-customsymbology2", "milestones-condensedfinishdates"
                WizardSymbologyType = "ganttbars-current"
                Call Saveregistrysetting("WizardSymbologyType", "ganttbars-current")

            Case "milestones-finishdatesrolleduptosummarylevel"
                WizardSymbologyType = "milestones-finishdatesrolledup"
                Call Saveregistrysetting("WizardSymbologyType", "milestones-finishdatesrolledup")
        End Select

        ' Only the two plain Gantt types show the set spinner and its label. The custom types show
        ' the optional-symbols button instead.
        Select Case WizardSymbologyType
            Case "ganttbars-current"
                myTemplateName = "Ganttwizard1.mlr"
                CBsymbology.Text = "Gantt bars - Current"
                Updownsymbologyset.Show()

                Label1.Show()
                BTNOptionalSymbols.Hide()

            Case "ganttbars-currentandbaseline"
                myTemplateName = "Ganttplusbaselinewizard1.mlr"
                CBsymbology.Text = "Gantt bars - Current and Baseline"
                ' Choosing the baseline variant also turns baseline display on and persists that
                ' choice.
                ishowbaseline = 1
                Call Saveregistrysetting("iShowBaseline", "1")

                Updownsymbologyset.Show()

                Label1.Show()
                BTNOptionalSymbols.Hide()

            Case "ganttbars-customsymbology2"
                CBsymbology.Text = "Gantt bars - Custom Symbology 2"
                BTNOptionalSymbols.Show()
                Updownsymbologyset.Hide()

                Label1.Hide()
                myTemplateName = "Ganttcustomwizard2.mlr"

            Case "ganttbars-customsymbology"
                CBsymbology.Text = "Gantt bars - Custom Symbology"
                BTNOptionalSymbols.Show()
                Updownsymbologyset.Hide()

                Label1.Hide()
                myTemplateName = "Ganttcustomwizard.mlr"


            Case "ganttbars-compactsequential"
                CBsymbology.Text = "Gantt bars - Compact Sequential"
                myTemplateName = "CompactSequentialTasksWizard.mlr"
                Updownsymbologyset.Hide()

                Label1.Hide()

                BTNOptionalSymbols.Hide()


            Case "ganttbars-spacesaver"
                CBsymbology.Text = "Gantt bars - SpaceSaver"
                myTemplateName = "SpaceSaverWizard.mlr"
                Updownsymbologyset.Hide()

                Label1.Hide()

                BTNOptionalSymbols.Hide()


            Case "milestones-condensedfinishdates"
                CBsymbology.Text = "Milestones - Condensed Finish Dates"
                myTemplateName = "CondensedFinishDatesWizard.mlr"
                Updownsymbologyset.Hide()

                Label1.Hide()

                BTNOptionalSymbols.Hide()


            ' Both spellings load FinishDates.mlr, and the type is stored back as "finishdates".
            Case "milestones-finishdates", "finishdates"
                CBsymbology.Text = "Milestones - Finish Dates"
                myTemplateName = "FinishDates.mlr"
                WizardSymbologyType = "finishdates"
                Updownsymbologyset.Hide()

                Label1.Hide()

                BTNOptionalSymbols.Hide()

            Case "milestones-finishandbaseline"
                CBsymbology.Text = "Milestones - Finish and Baseline"
                myTemplateName = "FinishDatesplusBaselineWizard.mlr"
                Updownsymbologyset.Hide()

                Label1.Hide()

                BTNOptionalSymbols.Hide()


            Case "milestones-finishdatesrolledup"
                CBsymbology.Text = "Milestones - Finish Dates Rolled Up"
                myTemplateName = "finishdatesrolledup.mlr"
                Updownsymbologyset.Hide()

                Label1.Hide()

                BTNOptionalSymbols.Hide()


            Case "milestones-finishdatesscattered"
                CBsymbology.Text = "Milestones - Finish Dates Scattered"
                myTemplateName = "finishdatesscattered.mlr"
                Updownsymbologyset.Hide()

                Label1.Hide()

                BTNOptionalSymbols.Hide()


            Case "summary-presentationtimeline"
                CBsymbology.Text = "Summary - Presentation Timeline"
                myTemplateName = "presentationtimelinewizard.mlr"
                Updownsymbologyset.Hide()

                Label1.Hide()

                BTNOptionalSymbols.Hide()


        End Select

        ' Type, template name and main mode are persisted before loading, so other pages read the
        ' same choice.
        Try
            Call Saveregistrysetting("WizardSymbologyType", WizardSymbologyType)
            Call Saveregistrysetting("symbologytemplatename", myTemplateName)
            Call Saveregistrysetting("whichmain", WhichMain)

            standardtemplatesfolder = objmilestonestemp.getstandardtemplatesfolder()
            templatefilename = sysfolder & "msp\" & myTemplateName

            Call SmartStringToInt(objmilestonestemp.LoadFileAsTemplate(templatefilename), 1)

            Call PageSizeFromLoadedTemplate(templatefilename, False)

            Call CaptureBaselineColorTheme(objmilestonestemp)

            ApplyColumnPicksToTemplate()

            iShowLegend = Getregistrysettinginteger("iShowLegend", "0")

            ' iShowLegend is an integer compared with False (0). A value of 0 gives a legend
            ' height of 0.0, and any other value, such as 1, gives 0.7.
            If iShowLegend = False Then
                objmilestonestemp.setlegendheight(0.0)
            Else
                objmilestonestemp.setlegendheight(0.7)
            End If
        Catch ex As Exception
            tempstring = "E1"
            Call Logerrormessage(tempstring, "LoadTemplateForWizardAndApplySettings")
        End Try


    End Sub

    Private Sub Updownsymbologyset_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Updownsymbologyset.ValueChanged
        If bChooseSymbologyInitialized = True Then
            bNeedtoShowPreview = True
            WhichSymbologyToolbox = Updownsymbologyset.Value
            ' Redraws only while the page is visible; on arrival, VisibleChanged does the redraw.
            If Me.Visible = True Then Showsymbologypic()
        End If
    End Sub
    Private Sub HandleHelp()
        HelpTopicName = "Microsoft_Project_Import_-_Let_the_wizard_guide_you.htm"
        Call Showthehelp(Me)
    End Sub
    ''' <summary>
    ''' Hides the page before CleanupAndEnd, so the form is not left on screen while cleanup runs.
    ''' </summary>
    Private Sub HandleCancel()
        Me.Hide()
        CleanupAndEnd()

    End Sub

    Private Sub HandleNext()
        FNname = "frmChooseSymbology_NextButton_Click"

        If bChooseSymbologyInitialized = True Then
            Call SetsymbologychoicesEnabledOrDisabled()


            Call FormWizardDatagraph1.Initnums()
            WhichSymbologyToolbox = Updownsymbologyset.Value
            ' Unlike Showsymbologypic, an out-of-range set becomes the maximum; for example 0
            ' becomes maxsymbologychoices.
            If WhichSymbologyToolbox < 1 Or WhichSymbologyToolbox > maxsymbologychoices Then WhichSymbologyToolbox = maxsymbologychoices

            ' The symbology-options page comes next by default. Spacesaver and scattered finish
            ' dates skip straight to column selection.
            newwindowtoshow = FormWizardSymbologyOptions

            If WizardSymbologyType = "ganttbars-spacesaver" Then newwindowtoshow = FormWizardChooseColumns

            Dim fixedsymbology As String
            ' Appending "" turns a Nothing value into an empty string before FixedUpText.
            fixedsymbology = WizardSymbologyType & ""
            If FixedUpText(fixedsymbology) = "milestones-finishdatesscattered" Then
                newwindowtoshow = FormWizardChooseColumns

            End If


            ' The critical-path colour is set only once the options page has been initialized.
            If bSymbologyOptionsInitialized Then
                FormWizardSymbologyOptions.Setcriticalred()
            End If

            ' Failures while configuring the next page are logged with their message, and
            ' navigation still goes ahead.
            Try
                Call SetControlsForWizard()
                FormWizardSymbologyOptions.SetControlsOnorOff()
            Catch ex As Exception
                fixedsymbology = "Exception: " & ex.Message
                Call Logerrormessage(fixedsymbology, "FormWizardChooseSymbology")
            End Try

            Call Shownewform(newwindowtoshow, Me)

        End If

    End Sub
    Private Sub HandleBack()

        FNname = "frmChooseSymbology_Back_Click_1"

        If bChooseSymbologyInitialized = True Then

            ' Back always returns to the main window.
            newwindowtoshow = FormMainWindow
            Call Shownewform(newwindowtoshow, Me)


        End If

    End Sub
    Private Sub ApplyColumnPicksToTemplate()
        ' Delegate to the shared helper in MPCAltezo.
        Try
            ' Errors are logged and swallowed, so a failed column pass does not stop the template
            ' load that called it.
            FormatWizardColumnsFromPicks(objproject, objmilestonestemp)
        Catch ex As Exception
            Dim errorname As String = "E1"
            Call Logerrormessage(errorname, "ApplyColumnPicksToTemplate")
        End Try
    End Sub

    ''' <summary>
    ''' First preview on display. Load has set bChooseSymbologyInitialized by now, so
    ''' Showsymbologypic actually loads and draws.
    ''' </summary>
    Private Sub FormWizardChooseSymbology_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        SetControlsForWizard()
        SetsymbologychoicesEnabledOrDisabled()
        Showsymbologypic()
    End Sub

    Private Sub TXTNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        HandleNext()

    End Sub

    Private Sub TXTFinish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        handlefinish()
    End Sub
    ''' <summary>
    ''' Hides the page, restores the schedule changed for the preview, fixes an out-of-range set,
    ''' then builds the chart with MakeMPchart.
    ''' </summary>
    Private Sub handlefinish()
        FNname = "frmChooseSymbology_Finish_Click_1"
        Me.Hide()


        If bChooseSymbologyInitialized = True Then
            WhichSymbologyToolbox = Updownsymbologyset.Value
            Call Putschedulebackaftersymbology()

            If WhichSymbologyToolbox < 1 Or WhichSymbologyToolbox > maxsymbologychoices Then WhichSymbologyToolbox = maxsymbologychoices
            MakeMPchart()
        End If


    End Sub
    Private Sub BTNFinish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    Private Sub BTNCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub TXTCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        HandleCancel()

    End Sub


    Private Sub TXTHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        HandleHelp()

    End Sub


    Private Sub BACKBUTTON_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles WIZBACKBUTTON.Click
        HandleBack()

    End Sub

    Private Sub CANCELBUTTON_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles WIZCANCELBUTTON.Click

        HandleCancel()

    End Sub
    ''' <summary>
    ''' The wizard's Finish asks for confirmation first and builds the chart through HandleFinishx
    ''' with the project and the loaded template.
    ''' </summary>
    Private Sub FINISHBUTTON_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles WIZFINISHBUTTON.Click
        FNname = "frmChooseSymbology_Finish_Click_1"
        If ConfirmMakeChart(Me) = False Then Exit Sub

        ' The page is hidden before the chart is built, so it is not shown during the build.
        Me.Hide()

        If bChooseSymbologyInitialized = True Then
            WhichSymbologyToolbox = Updownsymbologyset.Value
            Call Putschedulebackaftersymbology()
            If WhichSymbologyToolbox < 1 Or WhichSymbologyToolbox > maxsymbologychoices Then WhichSymbologyToolbox = maxsymbologychoices
            Call HandleFinishx(objproject, objmilestonestemp)
        End If
    End Sub
    Private Sub HELPBUTTON_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        HandleHelp()

    End Sub

    Private Sub NEXTBUTTON_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles WIZNEXTBUTTON.Click

        HandleNext()

    End Sub


    ''' <summary>
    ''' Rebuilds the icon-field list as "(none)", then Text1 to Text30, then any enterprise text
    ''' field names not already in it, and reselects the saved field.
    ''' </summary>
    Private Sub RestoreIconField()
        Dim savedname As String
        Dim foundindex As Integer
        Dim i As Integer
        Dim targetPage As String
        mLoadingIconField = True
        Try

            targetPage = "projecticonfield"
            savedname = Trim(Getregistrysetting(targetPage, "(none)"))

            CB_Icon.Items.Clear()
            CB_Icon.Items.Add("(none)")
            For i = 1 To 30
                CB_Icon.Items.Add("Text" & i)
            Next
            Dim fld As String
            For i = 1 To nEnterpriseTextFields
                fld = Trim$(EnterpriseTextFieldNames(i))
                ' Blank names are skipped, and IndexOf keeps a name that is already in the list
                ' from being added twice.
                If Len(fld) > 0 AndAlso CB_Icon.Items.IndexOf(fld) < 0 Then
                    CB_Icon.Items.Add(fld)
                End If
            Next

            foundindex = -1
            ' Items are compared with the saved name after FixedUpText on both sides. If no item
            ' matches, index 0 ("(none)") is selected.
            For i = 0 To CB_Icon.Items.Count - 1
                targetPage = CB_Icon.Items(i)
                If FixedUpText(targetPage) = FixedUpText(savedname) Then
                    foundindex = i
                    Exit For
                End If
            Next
            CB_Icon.SelectedIndex = If(foundindex >= 0, foundindex, 0)
        Catch ex As Exception
            targetPage = "E1"
            Call Logerrormessage(targetPage, "FormWizardChooseSymbology.RestoreIconField")
        Finally
            mLoadingIconField = False
        End Try
    End Sub

    ''' <summary>
    ''' The icon-field dropdown and its label appear only for non-XML files whose symbology
    ''' IconTemplate accepts. On an exception their visibility stays as it was.
    ''' </summary>
    Private Sub ShowIconForSymbology()
        Try
            Dim show As Boolean = (Not bIsFileXML AndAlso IconTemplate(FixedUpText(CBsymbology.Text & "")))
            LBL_Icon.Visible = show
            CB_Icon.Visible = show
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CB_Icon_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Icon.SelectedIndexChanged
        If Not mLoadingIconField Then
            ' Every user change is saved at once; nothing else stores this setting on this page.
            Saveregistrysetting("projecticonfield", Trim(CB_Icon.Text))
        End If
    End Sub

    ''' <summary>
    ''' Shows the roll-up checkbox for milestone symbologies not excluded by MilestoneRollUpHidden,
    ''' and refreshes the icon dropdown at the same time.
    ''' </summary>
    Private Sub ShowRollUpForSymbology()
        ' Roll-up applies to milestone symbologies only.
        Try
            Dim fixedSym As String = FixedUpText(CBsymbology.Text & "")
            Dim showIt As Boolean = fixedSym.StartsWith("milestones-") AndAlso Not MilestoneRollUpHidden(fixedSym)
            CHK_RollUp.Visible = showIt
            ShowIconForSymbology()
            ' When the checkbox is hidden, roll-up is also forced off in memory and in the
            ' registry, so a hidden box cannot leave roll-up on.
            If Not showIt Then
                CHK_RollUp.Checked = False
                iRollUpMilestones = 0
                Saveregistrysetting("iRollUpMilestones", "0")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Click is handled rather than CheckedChanged, so the programmatic Checked assignments in
    ''' VisibleChanged and ShowRollUpForSymbology do not write the registry.
    ''' </summary>
    Private Sub CHK_RollUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CHK_RollUp.Click
        iRollUpMilestones = If(CHK_RollUp.Checked, 1, 0)
        Saveregistrysetting("iRollUpMilestones", CStr(iRollUpMilestones))
    End Sub

    ''' <summary>
    ''' On each arrival, restores the icon field, the roll-up preference and the visibility they
    ''' depend on. When this process owns the run and the page is initialized, it also reloads the
    ''' template and redraws.
    ''' </summary>
    Private Sub Page_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            ' Restore roll-up preference and symbology-driven rollup visibility
            ' on every arrival.
            RestoreIconField()
            Try
                CHK_RollUp.Checked = (Getregistrysettinginteger("iRollUpMilestones", "0") = 1)
            Catch ex As Exception
            End Try
            ShowRollUpForSymbology()
        End If

        ' The reload is skipped before Load has finished, because bChooseSymbologyInitialized is
        ' still False then.
        If Me.Visible AndAlso OwnsTheProcess() AndAlso bChooseSymbologyInitialized Then
            Try
                ' Set before the reload, because the reload writes CBsymbology.Text. Without it,
                ' that write would run the combo box handler again, resetting the set spinner and
                ' saving the type a second time.
                mReloadingOnArrival = True
                If WhichMain = "wizard" Then
                    LoadTemplateForWizardAndApplySettings()
                End If
                bNeedtoShowPreview = True
                Showsymbologypic()

            Catch ex As Exception
                Logerrormessage("E-reload", "FormWizardChooseSymbology VisibleChanged")
            Finally
                ' Cleared in Finally, so an exception during the reload cannot leave combo box
                ' changes ignored for good.
                mReloadingOnArrival = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A second Load handler that applies the card styling to this form; it runs alongside
    ''' FormChooseSymbology_Load.
    ''' </summary>
    Private Sub FormWizardChooseSymbology_CardLoad(sender As Object, e As EventArgs) Handles Me.Load

        MPCCardStyleD.MakeCard(Me)

    End Sub
End Class
