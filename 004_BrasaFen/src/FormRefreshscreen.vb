' Collects the options for refreshing symbols in an open schedule from a matching project source,
' then starts that refresh. On Load, saved registry values are read into shared module variables
' and checkboxes, and bRefreshScreenInitialized stays 0 until the end so guarded change handlers
' ignore the values being set. On Finish, HANDLEREFRESH reads every control back into those
' variables and saves many of them to the registry. It then hides the form and calls the XML,
' single-file, server-menu or multi-schedule refresh routine, chosen by bIsFileXML and
' projectinterfacetype. Cancel and closing the window both end in CleanupAndEnd.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCMainA
Imports BrasaFen.MPCFormsRefresh
Imports BrasaFen.MPCFormsFns
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCMacros
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCFileOps
Imports Milestones.MPCCardStyle
Imports Milestones.common2

Partial Public Class FormRefreshscreen
#Region "help"
    'Help File Support

    Const HH_DISPLAY_TOPIC As Integer = &H0
    Const HH_HELP_CONTEXT As Integer = 15
    ''' <summary>
    ''' Uses the ANSI entry point of HtmlHelp in HHCtrl.ocx, passes the window handle as a 32-bit
    ''' Integer and passes dwData by reference as a Double.
    ''' </summary>
    Private Declare Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer

#End Region

    ''' <summary>
    ''' When FixedUpText of the typed matching-field text equals "uniqueid", the refresh-all-columns
    ''' box is enabled; for any other field it is disabled. The guard makes this do nothing while
    ''' Load is still filling in the combo.
    ''' </summary>
    Private Sub Combo1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CBRefreshwith.TextChanged
        Dim sTemp As String
        If bRefreshScreenInitialized = 0 Then Exit Sub
        sTemp = FixedUpText(CBRefreshwith.Text)
        If sTemp <> "uniqueid" Then CHKRefreshAllColumns.Enabled = False Else CHKRefreshAllColumns.Enabled = True
    End Sub

    ''' <summary>
    ''' Applies the same uniqueid rule when a field is picked from the list, because picking and
    ''' typing raise different events.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CBRefreshwith.SelectedIndexChanged
        Dim sTemp As String
        If bRefreshScreenInitialized = 0 Then Exit Sub
        sTemp = FixedUpText(CBRefreshwith.Text)
        If sTemp <> "uniqueid" Then CHKRefreshAllColumns.Enabled = False Else CHKRefreshAllColumns.Enabled = True
    End Sub

    ''' <summary>
    ''' Every way of closing the window, including the title-bar close, ends in CleanupAndEnd, just
    ''' as cancel does.
    ''' </summary>
    Private Sub FormRefreshscreen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CleanupAndEnd()

    End Sub

    ''' <summary>
    ''' Order matters here: some boxes get a direct CheckState first and a SetCheckBoxValue call
    ''' later, so the later registry-driven value wins. The initialized flag is set to 1 only on the
    ''' last line.
    ''' </summary>
    Private Sub FormRefreshscreen_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load


        'USED TO CONTOL THAT WE DONT PROCCESS EVENTS UNTIL WE SHOULD, IF THE SCREEN LOAD FIRES
        'Copied from setupscreen

        Dim i As Integer
        ' Cleared first so the guarded handlers for the combo and the percent-complete box return
        ' at once while this routine sets their values.
        bRefreshScreenInitialized = 0

        RefreshDependentSymbols = 0
        iReportExceptions = 0 ' not "report exceptions was not checked.
        Saveregistrysetting("ReportExceptions", CStr(iReportExceptions))

        'copied from formupdate


        GetCustomEnterpriseFieldsFromRegistry()

        ' Copies entries 0 through 900, so both fieldlist and fieldnamelist need at least 901
        ' elements before AddFieldNamesToAllFields runs.
        For i = 0 To 900
            fieldnamelist(i) = fieldlist(i)
        Next i
        AddFieldNamesToAllFields()

        ' HANDLEREFRESH later replaces IgnoreTimes with the value read from the checkbox.
        IgnoreTimes = 1 ' Default to not using a time in registrysettings
        CHKIgnoreTimes.CheckState = 1 'Default is to ignore the time 
        'these defaults are set before form load

        Dim DefaultStr As String = "0"
        Dim SubKeyStr As String = "iRefreshOnlyVisibleTasks"
        ' Getregistrysettinginteger takes the key and a string default, for example "0", which is
        ' used when the key is absent.
        iRefreshOnlyVisibleTasks = Getregistrysettinginteger(SubKeyStr, DefaultStr)

        ' refreshsymbolnotetype 1 = add, 2 = replace notes, 3 = append to notes
        DefaultStr = "1"
        SubKeyStr = "refreshSymbolnotetype"
        refreshsymbolnotetype = Getregistrysettinginteger(SubKeyStr, DefaultStr)

        SubKeyStr = "refreshnotes"
        DefaultStr = "0"
        refreshnotes = Getregistrysettinginteger(SubKeyStr, DefaultStr)
        DefaultStr = "1"
        SubKeyStr = "iReportProjectTasksNotMatched"
        iReportProjectTasksNotMatched = Getregistrysettinginteger(SubKeyStr, DefaultStr)

        ' The two multi-schedule types read the nickname-tagging setting and lock the visible-only
        ' box off. Other types keep that box editable, tick it only when the saved value is 1, and
        ' force nickname tagging to 0.
        If projectinterfacetype = "refreshmulti" Or projectinterfacetype = "refreshmultipserver" Then


            DefaultStr = "0"
            SubKeyStr = "iAresymbolstaggedwithNickname"
            iAresymbolstaggedwithNickname = Getregistrysettinginteger(SubKeyStr, DefaultStr)
            CHKRefreshOnlyVisible.CheckState = System.Windows.Forms.CheckState.Unchecked
            CHKRefreshOnlyVisible.Enabled = 0
        Else
            CHKRefreshOnlyVisible.Enabled = 1

            iAresymbolstaggedwithNickname = 0 ' this is used in updatesymbolfields
            If iRefreshOnlyVisibleTasks = 1 Then
                CHKRefreshOnlyVisible.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHKRefreshOnlyVisible.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        DefaultStr = "1"
        ' The key is spelled "iReportRasksNotTagged" in each read and write in this form, so any
        ' rename must change all of them together.
        SubKeyStr = "iReportRasksNotTagged"
        iReportTasksNotTagged = Getregistrysettinginteger(SubKeyStr, DefaultStr)


        If iReportProjectTasksNotMatched = 1 Then
            CHKReportMissingProjectTasks.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CHKReportMissingProjectTasks.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        SetCheckBoxValue(CHKReportTasksNotTagged, "iReportRasksNotTagged")
        SetCheckBoxValue(CHKHighlightInactive, "iHighlightInactiveTasks")
        SetCheckBoxValue(CHKReportInactive, "iReportInactiveTasks")

        DefaultStr = "1"
        SubKeyStr = "iReportExceptions"
        iReportExceptions = Getregistrysettinginteger(SubKeyStr, DefaultStr)
        SubKeyStr = "PercentCompleteField"
        DefaultStr = "%complete"
        PercentCompleteField = Getregistrysetting(SubKeyStr, DefaultStr)

        'Even though refresh vars are defined using mpcformsrefresh.vb we have to do this check last

        SubKeyStr = "refreshSymbolTexttype"
        DefaultStr = "0"
        refreshSymbolTexttype = Getregistrysettinginteger(SubKeyStr, DefaultStr)

        SubKeyStr = "StartSymbolTextLine1"
        DefaultStr = "none"
        StartSymbolTextLine1 = Getregistrysetting(SubKeyStr, DefaultStr)

        SubKeyStr = "StartSymbolTextLine2"
        DefaultStr = "none"
        StartSymbolTextLine2 = Getregistrysetting(SubKeyStr, DefaultStr)
        SubKeyStr = "StartSymbolTextLine3"
        DefaultStr = "none"
        StartSymbolTextLine3 = Getregistrysetting(SubKeyStr, DefaultStr)
        SubKeyStr = "FinishSymbolTextLine1"
        DefaultStr = "none"
        FinishSymbolTextLine1 = Getregistrysetting(SubKeyStr, DefaultStr)
        SubKeyStr = "FinishSymbolTextLine2"
        DefaultStr = "none"
        FinishSymbolTextLine2 = Getregistrysetting(SubKeyStr, DefaultStr)
        SubKeyStr = "FinishSymbolTextLine3"
        DefaultStr = "none"
        FinishSymbolTextLine3 = Getregistrysetting(SubKeyStr, DefaultStr)
        SubKeyStr = "StartSymbolNote"
        DefaultStr = "none"
        StartSymbolNoteField = Getregistrysetting(SubKeyStr, DefaultStr)
        SubKeyStr = "FinishSymbolNote"
        DefaultStr = "none"
        FinishSymbolNoteField = Getregistrysetting(SubKeyStr, DefaultStr)

        CHKReportExceptions.Enabled = True
        If iReportExceptions = 1 Then
            CHKReportExceptions.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CHKReportExceptions.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        CHKReportExceptions.CheckState = System.Windows.Forms.CheckState.Checked
        CHKHighlightObsoleteMilestones.Enabled = True
        LeavescheduleOpen.Visible = 0
        ' Multi-schedule types show Panel5 and Label9 and lock append-tasks off. Only the server
        ' variant shows the leave-schedules-open box. Single types leave append-tasks enabled but
        ' unticked.
        If projectinterfacetype = "refreshmulti" Or projectinterfacetype = "refreshmultipserver" Then
            Panel5.Visible = 1
            Label9.Visible = 1
            If projectinterfacetype = "refreshmultipserver" Then LeavescheduleOpen.Visible = 1 Else LeavescheduleOpen.Visible = 0
            SetCheckBoxValue(LeavescheduleOpen, "iLeaveSchedulesOpen")
            CHKAppendTasks.CheckState = System.Windows.Forms.CheckState.Unchecked
            CHKAppendTasks.Enabled = 0
        Else
            CHKAppendTasks.CheckState = System.Windows.Forms.CheckState.Unchecked
            CHKAppendTasks.Enabled = 1
        End If

        setupallfields(17, Nothing)

        SetCheckBoxValue(CHKHighlightObsoleteMilestones, "highlightobsoletemilestones") 'this sets up cbhighlightobsoletemilestones based on registry highlightobsoletemilestones

        ' Picker setup sits in a Try so a failure is only logged and loading goes on. Images are
        ' drawn 6 pixels shorter than each item, for example 16 for an ItemHeight of 22, and
        ' objmilestonestemp is used when objmilestones is Nothing.
        Try
            ToolboxSymbolSetupCombo(CBNewSymbol, "", Getregistrysettinginteger("obsoletenewsymbol", "0")) 'load changedsymbol combo
            ToolboxSymbolLoadImages(CBNewSymbol.ItemHeight - 6, If(objmilestones IsNot Nothing, objmilestones, objmilestonestemp))
            ToolTip1.SetToolTip(CBNewSymbol, "The toolbox symbol an obsolete symbol becomes. Leave it blank for the question mark.")
        Catch ex As Exception
            Logerrormessage("E1 obsolete symbol picker", "FormRefreshscreen.Load")
        End Try
        ' The replacement-symbol picker can only be used while obsolete highlighting is ticked;
        ' the CheckedChanged handler below keeps the two in step.
        CBNewSymbol.Enabled = CHKHighlightObsoleteMilestones.Checked

        AddenterprisefieldstolistRefresh(Me) ' this makes sure we refresh enterprise text fields.

        MoveTheForm(Me)


        SubKeyStr = "projectrefreshvariable"
        DefaultStr = "UniqueID"
        projectrefreshvariable = Getregistrysetting(SubKeyStr, DefaultStr)


        ' Sets the common unique-id key to the saved matching field before that field is shown in
        ' the combo.
        Setcommonuniqueid(projectrefreshvariable)
        CBRefreshwith.Text = projectrefreshvariable

        ' For XML files, FindStringExact returns -1 when the saved field is not an exact list
        ' entry. In that case the combo, the variable and the common unique id all fall back to
        ' UniqueID together.
        If bIsFileXML = True Then
            If CBRefreshwith.FindStringExact(CBRefreshwith.Text) < 0 Then
                CBRefreshwith.Text = "UniqueID"
                projectrefreshvariable = "UniqueID"
                Setcommonuniqueid(projectrefreshvariable)
            End If
        End If

        SetCheckBoxValue(CHKReportExceptions, "iReportExceptions")
        ' Ignore times is always ticked on open; the saved IgnoreTimes value is read by the refresh, not here.
        CHKIgnoreTimes.CheckState = System.Windows.Forms.CheckState.Checked
        SetCheckBoxValue(CHKRefreshAllColumns, "RefreshAllColumns")

        CHKRefreshPC.Enabled = True
        ' The percent-complete handler exits during load, so RefreshPC gets its value only from
        ' this return.
        RefreshPC = SetCheckBoxValue(CHKRefreshPC, "RefreshPC")

        ' When percent-complete refresh is off, SetIndividualPercentComplete is set to 1 and its
        ' box is unticked. HANDLEREFRESH later replaces the variable with the box's value.
        If RefreshPC = 1 Then
            SetIndividualPercentComplete = SetCheckBoxValue(CHKSetIndividualPercentComplete, "SetIndividualPercentComplete")
        Else
            SetIndividualPercentComplete = 1
            CHKSetIndividualPercentComplete.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ' One checkbox controls symbol text and notes, so iRefreshSymbolText, refreshsymbolnotes
        ' and refreshnotes all take its value, replacing the refreshnotes value read earlier.
        iRefreshSymbolText = SetCheckBoxValue(CHKRefreshTextAndNotes, "iRefreshSymbolText")  'refresh start and finish symbol text
        refreshsymbolnotes = iRefreshSymbolText

        refreshnotes = iRefreshSymbolText

        ' Slip handling is saved under "handleslips". When that key is missing, the saved
        ' "highlightchangeddates" value is the default, and the box is ticked only when the result
        ' is 1.
        CHKHandleSlips.Checked = Getregistrysettinginteger("handleslips", Getregistrysetting("highlightchangeddates", "0")) = 1

        CHKAddConstraints.Checked = Getregistrysettinginteger("addconstraints", "0") = 1

        ' Runs after the text, slip and constraint boxes are set, so each customize button starts
        ' out matching its box.
        EnableDialogButtons()


        ResetDates = SetCheckBoxValue(CHKResetDates, "ResetDates")

        RefreshAllColumns = SetCheckBoxValue(CHKRefreshAllColumns, "RefreshAllColumns")


        AppendNewTasks = SetCheckBoxValue(CHKAppendTasks, "Refreshappendtasks") 'CHKAppendTasks is on screen refresh - AppendNewTasks is in variable collection

        ' Loads saved constraint options when the form opens; HANDLEREFRESH reloads them or calls
        ' ApplyNone, depending on the box.
        FormRefreshConstraints.LoadFromRegistry()

        ' From here on, the guarded handlers respond to user changes.
        bRefreshScreenInitialized = 1

    End Sub
    ''' <summary>
    ''' Opens help by context through HtmlHelp, but only after initialization. X serves both as the
    ''' by-reference dwData argument and as the variable that receives the return value.
    ''' </summary>
    Private Sub Helpbutton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim X As Double
        If bRefreshScreenInitialized Then
            X = 13
            X = HtmlHelp(Me.Handle.ToInt32(), helpfilename, HH_HELP_CONTEXT, X)
        End If
    End Sub
    ''' <summary>
    ''' This handler has no initialization guard, so it updates RefreshDependentSymbols on every
    ''' change, including changes made during load.
    ''' </summary>
    Private Sub CHKupdatedependentsymbols_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHKupdatedependentsymbols.CheckedChanged
        RefreshDependentSymbols = Getcheckboxvalue(CHKupdatedependentsymbols, "updatedependentsymbols")
    End Sub


    ''' <summary>
    ''' Returns 0 whenever the text-and-notes box is not ticked. Otherwise it returns 2 only when
    ''' "refreshSymbolTextMode" is 2; any other saved value, for example 3, gives 1.
    ''' </summary>
    Private Function SymbolTextTypeForRefresh() As Integer
        If CHKRefreshTextAndNotes.CheckState <> System.Windows.Forms.CheckState.Checked Then
            SymbolTextTypeForRefresh = 0
        Else
            SymbolTextTypeForRefresh = If(Getregistrysettinginteger("refreshSymbolTextMode", "1") = 2,
                                          2,
                                          1)
        End If
    End Function

    ''' <summary>
    ''' Keeps the text type, refreshnotes and the customize button in step with the text-and-notes
    ''' box.
    ''' </summary>
    Private Sub RefreshTextAndNotes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHKRefreshTextAndNotes.CheckedChanged
        refreshSymbolTexttype = SymbolTextTypeForRefresh()
        refreshnotes = Getcheckboxvalue(CHKRefreshTextAndNotes, "refreshnotes")
        EnableDialogButtons()
    End Sub

    ''' <summary>
    ''' Any error while enabling buttons is swallowed, so callers in Load and the change handlers
    ''' are never interrupted.
    ''' </summary>
    Private Sub EnableDialogButtons()
        'enables the customize button(s) that accompany checkboxes for various items to refresh
        Try
            BTNTextCustomize.Enabled = CHKRefreshTextAndNotes.Checked
            BTNSlipMarking.Enabled = CHKHandleSlips.Checked
            BTNConstraints.Enabled = CHKAddConstraints.Checked
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both the slip box and the constraint box, because each only needs its
    ''' button's enabled state refreshed.
    ''' </summary>
    Private Sub Gates_CheckedChanged(sender As Object, e As EventArgs) Handles CHKHandleSlips.CheckedChanged, CHKAddConstraints.CheckedChanged
        EnableDialogButtons()
    End Sub

    ''' <summary>
    ''' Guarded so that the value set during Load does not go back through Getcheckboxvalue.
    ''' </summary>
    Private Sub RefreshPC_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKRefreshPC.CheckedChanged
        If Not bRefreshScreenInitialized Then Exit Sub
        RefreshPC = Getcheckboxvalue(CHKRefreshPC, "RefreshPC")
    End Sub

    Private Sub CHKHighlightObsoleteMilestones_CheckedChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles CHKHighlightObsoleteMilestones.CheckedChanged
        Try

            CBNewSymbol.Enabled = CHKHighlightObsoleteMilestones.Checked

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The picker is owner-drawn; each item is painted by the shared toolbox-symbol drawing
    ''' routine.
    ''' </summary>
    Private Sub CBNewSymbol_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CBNewSymbol.DrawItem
        ToolboxSymbolDrawItem(CBNewSymbol, e)
    End Sub

    Private Sub BTNSlipMarking_Click(sender As Object, e As EventArgs) Handles BTNSlipMarking.Click
        Try
            FormRefreshSlipMarking.ShowDialog(Me)
        Catch ex As Exception
            Logerrormessage("E1", "BTNSlipMarking_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Both text and notes refresh follow the same checkbox, so the dialog is given one value for
    ''' both. After the dialog closes, the text type is recomputed from the box and the saved mode.
    ''' </summary>
    Private Sub BTNTextCustomize_Click(sender As Object, e As EventArgs) Handles BTNTextCustomize.Click
        Try
            FormRefreshTextOptions.TextRefreshOn = (CHKRefreshTextAndNotes.CheckState = System.Windows.Forms.CheckState.Checked)
            FormRefreshTextOptions.NotesRefreshOn = FormRefreshTextOptions.TextRefreshOn
            FormRefreshTextOptions.ShowDialog(Me)
            refreshSymbolTexttype = SymbolTextTypeForRefresh()
        Catch ex As Exception
            Logerrormessage("E1", "BTNTextCustomize_Click")
        End Try
    End Sub

    Private Sub BTNConstraints_Click(sender As Object, e As EventArgs) Handles BTNConstraints.Click
        Try
            FormRefreshConstraints.ShowDialog(Me)
        Catch ex As Exception
            Logerrormessage("E1", "BTNConstraints_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Opened with Show rather than ShowDialog, so this form stays usable while the append-tasks
    ''' form is open.
    ''' </summary>
    Private Sub BTNCustomize_Click(sender As Object, e As EventArgs) Handles BTNCustomize.Click
        FormAppendTasks.Show()
    End Sub

    Private Sub BTNCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CleanupAndEnd()
    End Sub

    Private Sub BTNHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HelpTopicName = "Microsoft_Project_Refresh_-_Refresh_a_Milestones_schedule.htm"
        Showthehelp(Me)
    End Sub

    ''' <summary>
    ''' Called from the Finish button. It reads each option back from its control, saves the
    ''' options, prepares the open schedule, hides the form and then passes control to the refresh
    ''' routine that matches the file and interface type.
    ''' </summary>
    Private Sub HANDLEREFRESH()

        Dim sMSPVersion As String
        Dim tempobjmilestones As Object

        ' refreshsymbolnotetype 1 = add, 2 = replace notes, 3 = append to notes
        GetCustomEnterpriseFieldsFromRegistry()


        ' tempobjmilestones is typed Object, so displaymessagebox, deleteallstatussymbols and
        ' setmiscproperty are bound at run time, which Option Strict Off allows.
        tempobjmilestones = objmilestones


        iReportInactiveTasks = Getcheckboxvalue(CHKReportInactive, "iReportInactiveTasks")
        iHighlightInactiveTasks = Getcheckboxvalue(CHKHighlightInactive, "iHighlightInactiveTasks")


        iLeaveSchedulesOpen = Getcheckboxvalue(LeavescheduleOpen, "iLeaveSchedulesOpen")

        Saveregistrysetting("refreshSymbolnotetype", CStr(refreshsymbolnotetype))


        iReportTasksNotTagged = Getcheckboxvalue(CHKReportTasksNotTagged, "iReportRasksNotTagged")
        SetIndividualPercentComplete = Getcheckboxvalue(CHKSetIndividualPercentComplete, "SetIndividualPercentComplete")
        Saveregistrysetting("handleslips", If(CHKHandleSlips.Checked, "1", "0"))
        ' highlightchangeddates is 0 whenever slips are unticked; otherwise it takes the saved
        ' value, which then sets HighlightMarkedSymbols below.
        highlightchangeddates = If(Not CHKHandleSlips.Checked, 0, Getregistrysettinginteger("highlightchangeddates", "0"))

        Saveregistrysetting("addconstraints", If(CHKAddConstraints.Checked, "1", "0"))
        ' Ticked constraints reload the saved constraint options; unticked constraints call
        ' ApplyNone.
        If CHKAddConstraints.Checked Then
            FormRefreshConstraints.LoadFromRegistry()
        Else
            FormRefreshConstraints.ApplyNone()
        End If

        HighlightObsoleteMilestones = Getcheckboxvalue(CHKHighlightObsoleteMilestones, "highlightobsoletemilestones")

        ' Saves the picker's chosen symbol so that Load selects it again next time.
        Saveregistrysetting("obsoletenewsymbol", CStr(ToolboxSymbolChosen(CBNewSymbol)))

        RefreshPC = Getcheckboxvalue(CHKRefreshPC, "RefreshPC")

        IgnoreTimes = Getcheckboxvalue(CHKIgnoreTimes, "IgnoreTimes")

        iReportProjectTasksNotMatched = Getcheckboxvalue(CHKReportMissingProjectTasks, "iReportProjectTasksNotMatched")


        iRefreshOnlyVisibleTasks = Getcheckboxvalue(CHKRefreshOnlyVisible, "iRefreshOnlyVisibleTasks")


        ' The visible-only choice is also saved as "whattoshowproject": "currentfilter" when
        ' ticked and "alltasks" otherwise.
        If iRefreshOnlyVisibleTasks = 1 Then Saveregistrysetting("whattoshowproject", "currentfilter") Else Saveregistrysetting("whattoshowproject", "alltasks")


        RefreshAllColumns = Getcheckboxvalue(CHKRefreshAllColumns, "RefreshAllColumns")

        'refresh symbol fields
        iRefreshSymbolText = Getcheckboxvalue(CHKRefreshTextAndNotes, "iRefreshSymbolText")
        AppendNewTasks = Getcheckboxvalue(CHKAppendTasks, "Refreshappendtasks")

        ' Str puts a leading space before non-negative numbers, so 1 is saved as " 1". The save
        ' happens before the multi-schedule override, so the stored value reflects the box even
        ' though the run uses 0.
        Saveregistrysetting("iAppendTasks", Str(AppendNewTasks))
        If projectinterfacetype = "refreshmulti" Or projectinterfacetype = "refreshmultipserver" Then AppendNewTasks = 0

        iReportExceptions = Getcheckboxvalue(CHKReportExceptions, "iReportExceptions")

        ResetDates = Getcheckboxvalue(CHKResetDates, "ResetDates")

        refreshsymbolnotes = Getcheckboxvalue(CHKRefreshTextAndNotes, "refreshnotes")

        PercentCompleteField = FixedUpText(CBPercentCompleteField.Text)


        ' A scan result of 1 shows the tagged-status-symbol message and calls CleanupAndEnd. The
        ' call to deleteallstatussymbols follows inside the same block.
        If SetIndividualPercentComplete = 1 Then
            If ScanScheduleForIssues(objmilestones) = 1 Then
                tempobjmilestones.displaymessagebox("This schedule has status symbols which are tagged.  Please change tagged symbols to normal or baseline usage type.")
                CleanupAndEnd()
            End If
            tempobjmilestones.deleteallstatussymbols()
        End If

        If highlightchangeddates = 1 Then
            tempobjmilestones.setmiscproperty("HighlightMarkedSymbols", 1)
        Else
            tempobjmilestones.setmiscproperty("HighlightMarkedSymbols", 0)
        End If


        ' The text type is recomputed from the checkbox and saved mode, then saved, just before
        ' the refresh starts.
        refreshSymbolTexttype = SymbolTextTypeForRefresh()
        Saveregistrysetting("refreshSymbolTexttype", CStr(refreshSymbolTexttype))

        ' saves data selected on multiple refresh
        Saveregistrysetting("StartSymbolTextLine1", StartSymbolTextLine1)
        Saveregistrysetting("StartSymbolTextLine2", StartSymbolTextLine2)
        Saveregistrysetting("StartSymbolTextLine3", StartSymbolTextLine3)

        Saveregistrysetting("FinishSymbolTextLine1", FinishSymbolTextLine1)
        Saveregistrysetting("FinishSymbolTextLine2", FinishSymbolTextLine2)
        Saveregistrysetting("FinishSymbolTextLine3", FinishSymbolTextLine3)

        Saveregistrysetting("PercentCompleteField", PercentCompleteField)

        Saveregistrysetting("StartSymbolNoteField", StartSymbolNoteField)
        Saveregistrysetting("FinishSymbolNoteField", FinishSymbolNoteField)

        'necessary to make checkboxes work right in wizard mpcWizFns
        Saveregistrysetting("StartSymbolNote", StartSymbolNoteField)
        Saveregistrysetting("FinishSymbolNote", FinishSymbolNoteField)

        iLeaveSchedulesOpen = Getcheckboxvalue(LeavescheduleOpen, "iLeaveSchedulesOpen")

        ' Takes the matching field as typed in the combo, without FixedUpText, and passes it to
        ' Setcommonuniqueid.
        projectrefreshvariable = CBRefreshwith.Text

        Setcommonuniqueid(projectrefreshvariable)

        Saveregistrysetting("RefreshDependentSymbols", CStr(RefreshDependentSymbols))

        'hide the refresh screen
        Me.Hide()

        'makes sure the key word uniqueid is set to value in projectrefreshvariable table
        Setcommonuniqueid(projectrefreshvariable)

        ' The version comes from objmilestonestemp. If logging it fails, only an error message is
        ' logged and the refresh still goes ahead.
        sMSPVersion = objmilestonestemp.getmiscproperty("MilestonesVersion")
        Saveregistrysetting("caller", "milestones")

        Try
            Logthis2("Milestones version: " & sMSPVersion & " Project Version: " & msprojectversionstring, objmilestones)
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "FormRefreshscreen")
        End Try

        ' Only XML files use RefreshXmlSymbols. For other files, "psrefreshmenu" takes the
        ' server-menu path. Types containing neither "multi" nor "psrefresh" open the saved single
        ' file. Everything else, for example "refreshmultipserver", takes the multi-schedule path.
        If bIsFileXML = True Then
            Me.Hide()      ' move the refresh screen out of the way
            RefreshXmlSymbols(objmilestones)
        Else
            If projectinterfacetype = "psrefreshmenu" Then
                GetAProjectAppObject()
                HandlerefreshMain(objproject.Application, objproject, objmilestonestemp)
            ElseIf InStr(projectinterfacetype, "multi") = 0 And InStr(projectinterfacetype, "psrefresh") = 0 Then
                MSProjectFileName = Getregistrysetting("MSProjectFileName", "")
                ' A saved file name must be longer than 5 characters, so a 5-character name such
                ' as "a.mpp" goes to CleanupAndEnd instead of being opened.
                If Len(MSProjectFileName) > 5 Then
                    objproject = GetObjectForNamedFile()
                    HandlerefreshMain(objproject.Application, objproject, objmilestonestemp)
                    GetMSProjectVersion(objproject)
                Else ' should really display an error
                    CleanupAndEnd()
                End If
            Else
                GetAProjectAppObject()
                HandlerefreshMultiFromCyvoVex(MicrosoftProjectObject, objmilestonestemp)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancel hides this form, runs CleanupAndEnd and then hides the status form.
    ''' </summary>
    Private Sub HANDLECANCEL()
        Me.Hide()
        CleanupAndEnd()
        formstatusformx.Hide()
    End Sub

    Private Sub HANDLEHELP()
        HelpTopicName = "Microsoft_Project_Refresh_-_Refresh_a_Milestones_schedule.htm"
        Showthehelp(Me)
    End Sub

    Private Sub CHKReportTasksNotTagged_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKReportTasksNotTagged.CheckedChanged

    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        HANDLECANCEL()
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        HANDLEREFRESH()
    End Sub

    Private Sub WIZHELPBUTTON_Click(sender As Object, e As EventArgs) Handles WIZHELPBUTTON.Click
        HANDLEHELP()
    End Sub

    ''' <summary>
    ''' The form is positioned again when it is shown, as well as during Load.
    ''' </summary>
    Private Sub FormRefreshscreen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MoveTheForm(Me)
    End Sub

    Private Sub CHKResetDates_CheckedChanged(sender As Object, e As EventArgs) Handles CHKResetDates.CheckedChanged

    End Sub

    Private Sub GroupBox4_Enter(sender As Object, e As EventArgs) Handles GroupBox4.Enter

    End Sub

    ''' <summary>
    ''' This separate Load handler turns the form into a card with MakeCard, alongside
    ''' FormRefreshscreen_Load.
    ''' </summary>
    Private Sub FormRefreshscreen_CardLoad(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        MakeCard(Me)
    End Sub

End Class
