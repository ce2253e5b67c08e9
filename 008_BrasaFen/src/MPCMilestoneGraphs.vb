''' <summary>
''' Draws rows of milestone symbols on a late-bound chart object from the Microsoft Project tasks in
''' MPCWizMain.tasks, with one public routine per chart style. Most routines filter tasks by outline
''' level, selection flag and active state, then take the next row from the shared
''' MPCWizMain.currentrow. They write column values, cell tags and hyperlinks, and call AddSymbol
''' with dates formatted by FormatTheDateStringShort and tag strings built from the task value.
''' After each drawn row they refresh the status form and move to a new page when needed. None of
''' the routines resets currentrow or currentpage, so their starting values come from outside, and
''' this module's tag string and hour fields are reused by every routine.
''' </summary>
Module MPCMilestoneGraphs

    ''' <summary>
    ''' Module-level task reference. The For Each loops in Finishdates and FinishMilestoneVariants
    ''' bind to this field because they declare no local, so after either routine it holds the last
    ''' task visited. The other routines declare a local tsk that hides it.
    ''' </summary>
    Public tsk As Microsoft.Office.Interop.MSProject.Task
    ''' <summary>
    ''' Tag string for the symbol about to be added. Every read of it in this module follows an
    ''' assignment made for the same task, so a value left from an earlier task is not used.
    ''' </summary>
    Public tagstring As String
    ''' <summary>
    ''' Finish tag string shared by DateComparison, Finishplusstatus, ZeroDurationTasks and
    ''' TasksBaselinemilestones. It is rebuilt for each task before its finish symbol is added.
    ''' </summary>
    Public tagstringfinish As String
    ''' <summary>
    ''' Start tag string, set by DateComparison and Finishplusstatus for every task and by
    ''' Finishdates only on its summary-pair path.
    ''' </summary>
    Public tagstringstart As String
    ''' <summary>
    ''' Hour and minute passed to AddSymbol next to the formatted date. The routines that use them
    ''' zero them for each task and then read the time inside an empty Catch, so a date that cannot
    ''' be read gives 0:00.
    ''' </summary>
    Private finishhour As Integer
    Private finishminute As Integer
    ''' <summary>
    ''' Start-time counterparts of the finish fields. DateComparison later overwrites both pairs
    ''' with baseline, actual and deadline times as it works through a task.
    ''' </summary>
    Private starthour As Integer
    Private startminute As Integer
    ''' <summary>
    ''' Draws one finish symbol for each qualifying task, or a start/finish pair for a summary task
    ''' when summary bars are on. typeofsymbology picks between these for each row. Escape ends the
    ''' routine, and custom template value sets are written once after the loop.
    ''' </summary>
    Public Sub Finishdates(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)

        ' The routine name goes into the shared FNname on entry. Every routine in this module does
        ' the same.
        MPCWizMain.FNname = "FinishDates"
        Dim ScrapColor As String
        Dim rowcount As Integer
        Dim state As Short
        Dim typeofsymbology As Integer

        ' Status-driven fill for symbols and connectors is turned on only for the wizard and
        ' custom template entry points, and only when isDateSensitive is 1.
        If (MPCWizMain.WhichMain = "wizard") Or (MPCWizMain.WhichMain = "customtemplate") Then
            If MPCWizMain.isDateSensitive = 1 Then
                ObjMilestones.setsymbolfilltostatus("on")
                ObjMilestones.setconnectorfilltostatus("on")
            End If
        End If

        ' The Gantt view is applied before any row work. The shared finish note string is then
        ' cleared before the loop starts.
        MPCWizFns.ApplyAGanttView(ObjProject, ObjMilestones)
        MPCWizMain.FinishSymbolNoteString = ""
        ' Summary bar display is turned off for every entry point except the custom template,
        ' which keeps its current setting.
        If MPCWizMain.WhichMain <> "customtemplate" Then
            ObjMilestones.setsummarybardisplay(0)
        End If
        ' The task total is used only in the progress text, for example 'Task:3 of: 10'.
        rowcount = MPCWizFns.Getcountoftasks(MPCWizMain.tasks, ObjProject, ObjMilestones)
        MPCWizMain.bnotesok = True
        ' LinesPerPage reaches the chart only when it lies between 4 and 299. For any other value,
        ' or for the custom template, the chart keeps its own lines per page.
        If MPCWizMain.LinesPerPage > 3 And MPCWizMain.LinesPerPage < 300 Then
            If MPCWizMain.WhichMain <> "customtemplate" Then
                ObjMilestones.setlinesperpage(MPCWizMain.LinesPerPage)
            End If
        End If
        ' The loop variable is the module field tsk, so the current task is visible to anything
        ' that reads MPCWizMain.TS or this module during the loop.
        For Each tsk In MPCWizMain.tasks
            If tsk IsNot Nothing Then
                ' Escape exits the whole Sub. The custom template value sets after the loop are
                ' then not written.
                If MPCWizMain.Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                Try

                    ' A level below 1 is replaced by 20 in the shared setting itself, so the
                    ' change persists for later routines and later calls.
                    If MPCWizMain.useroutlinelevel < 1 Then MPCWizMain.useroutlinelevel = 20
                    If (tsk.OutlineLevel > MPCWizMain.useroutlinelevel) Then
                        GoTo nextone
                    End If
                    ' Tasks deeper than level 20 are skipped even when the user level is set
                    ' higher.
                    If tsk.OutlineLevel > 20 Then
                        GoTo nextone
                    End If
                    ' A selection flag longer than three characters switches on per-task
                    ' selection. Shorter values, including an empty one, let every task through.
                    If Len(MPCWizMain.SelectionFlag) > 3 Then
                        If MPCAltezo.TaskSelectFlag(tsk) = False Then
                            GoTo nextone
                        End If
                    End If

                    ' Inactive tasks are skipped before the row counter moves, so they take no
                    ' chart row.
                    If tsk.Active = False Then GoTo nextone
                    ' The row is claimed here and never handed back in this routine. A task that
                    ' fails later in one of the Catch blocks still uses up its row.
                    MPCWizMain.currentrow = MPCWizMain.currentrow + 1
                    MPCWizMain.currenttask = MPCWizMain.currentrow
                    If MPCWizMain.Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                    ScrapColor = MPCAltezo.GetTaskValue(tsk, MPCMain.projectrefreshvariable, ObjProject, ObjMilestones)
                    If tsk Is Nothing Then GoTo nextone
                Catch exception1 As Exception
                    MPCWizFns.Logerrormessage("E1", "finishdates")
                    GoTo nextone
                End Try
                Try
                    ' Columns, the task-line hyperlink, cell tags and the early/late date checks
                    ' are all written before any symbol. A row therefore keeps its text even if
                    ' symbol creation later fails and logs E4.
                    MPCTasks.PutOutColumnValues(tsk, MPCWizMain.currentrow, ObjProject, ObjMilestones, False)
                    'save the fact that the next 
                    MPCWizMain.hyperlinkstring = tsk.HyperlinkAddress
                    ' A hyperlink address of three characters or fewer counts as absent. Every
                    ' hyperlink in this module uses the same length test.
                    If Len(MPCWizMain.hyperlinkstring) > 3 Then
                        ObjMilestones.SetTasklineHyperlink(MPCWizMain.currentrow, MPCWizMain.hyperlinkstring)
                    End If
                    MPCWizFns.Putouttaskcelltags(MPCWizMain.currentrow, tsk, ObjProject, ObjMilestones)
                    MPCAltezo.CheckEarlyLateDates(tsk.Start)
                    MPCAltezo.CheckEarlyLateDates(tsk.Finish)
                Catch exception1 As Exception
                    MPCWizFns.Logerrormessage("E2", "finishdates")
                    GoTo nextone
                End Try
                Try
                    ' Both the outline level and the row go through Short before
                    ' SetFixOutlineLevel. A row number above 32767 overflows CShort and falls into
                    ' the E3 handler.
                    state = tsk.OutlineLevel
                    MPCAltezo.SetFixOutlineLevel(CShort(MPCWizMain.currentrow), state, ObjProject, ObjMilestones)
                Catch exception1 As Exception
                    MPCWizFns.Logerrormessage("E3", "finishdates")
                    GoTo nextone
                End Try
                ' Both the custom template and the finishdates template set iAddProjectSummaryBars
                ' to 1. The value is a shared global, so it stays 1 for later tasks and later
                ' calls.
                If MPCWizMain.WhichMain = "customtemplate" Then
                    MPCWizMain.iAddProjectSummaryBars = 1
                End If
                If MPCWizMain.ptemplatename = "finishdates" Then
                    MPCWizMain.iAddProjectSummaryBars = 1
                End If
                ' typeofsymbology selects the drawing. 1 is a single finish symbol, 2 is a
                ' start/finish pair for a summary, and 0 draws nothing because the Select has no
                ' Case 0.
                typeofsymbology = 1
                Dim summaryData As Boolean = False
                Try
                    ' summaryData is True when a user outline limit below 20 is set and this task
                    ' sits at or below that limit. Example: limit 2 and a summary at level 2 gives
                    ' True, so that summary is drawn as a single finish symbol, like a leaf. The
                    ' empty Catch leaves False if the level cannot be read.
                    summaryData = (MPCWizMain.useroutlinelevel < 20 AndAlso Not tsk.OutlineLevel < MPCWizMain.useroutlinelevel)
                Catch ex As Exception
                End Try

                ' Worked cases with limit 2: a summary at level 1 with iAddProjectSummaryBars 1
                ' becomes 2. The same task with iAddProjectSummaryBars 0 stays 1. Any non-summary
                ' task is set back to 1 just below.
                If tsk.Summary = True AndAlso Not summaryData Then
                    If MPCWizMain.iAddProjectSummaryBars = 1 Then
                        typeofsymbology = 2
                    End If
                Else
                    typeofsymbology = 1
                End If
                If tsk.Summary = False Then
                    typeofsymbology = 1
                End If
                ' Rolled-up finish-date templates suppress the summary pair. Such a summary row
                ' gets its columns and tags but no symbol from this routine.
                If typeofsymbology = 2 AndAlso MPCIconField.IsRolledUpFinishDates(MPCWizMain.ptemplatename) Then
                    typeofsymbology = 0
                End If

                ' All six symbol text lines and the note are resolved into shared MPCWizMain
                ' fields before the Select. Only the three finish texts are passed to AddSymbol in
                ' this routine, in both cases.
                MPCWizMain.TempStartSymText1 = MPCWizFns.GetSymbolNoteorText(MPCWizMain.StartSymbolTextLine1, tsk, ObjProject, ObjMilestones)
                MPCWizMain.TempStartSymtext2 = MPCWizFns.GetSymbolNoteorText(MPCWizMain.StartSymbolTextLine2, tsk, ObjProject, ObjMilestones)
                MPCWizMain.TempStartSymtext3 = MPCWizFns.GetSymbolNoteorText(MPCWizMain.StartSymbolTextLine3, tsk, ObjProject, ObjMilestones)
                MPCWizMain.TempFinishSymtext1 = MPCWizFns.GetSymbolNoteorText(MPCWizMain.FinishSymbolTextLine1, tsk, ObjProject, ObjMilestones)
                MPCWizMain.TempFinishSymtext2 = MPCWizFns.GetSymbolNoteorText(MPCWizMain.FinishSymbolTextLine2, tsk, ObjProject, ObjMilestones)
                MPCWizMain.TempFinishSymtext3 = MPCWizFns.GetSymbolNoteorText(MPCWizMain.FinishSymbolTextLine3, tsk, ObjProject, ObjMilestones)
                MPCWizMain.FinishSymbolNoteString = MPCWizFns.GetSymbolNoteorText(MPCWizMain.FinishSymbolNoteField, tsk, ObjProject, ObjMilestones)
                finishhour = 0
                finishminute = 0
                Try
                    ' The finish time is read inside an empty Catch, so it stays 0:00 if Finish
                    ' cannot be converted.
                    finishhour = Hour(tsk.Finish)
                    finishminute = Minute(tsk.Finish)
                Catch ex As Exception
                End Try
                MPCWizFns.Logthis("1 - typeofsymbology: " & typeofsymbology, "finishdates", ObjMilestones)
                MPCWizFns.Logthis("2 - iAddProjectSummaryBars:" & MPCWizMain.iAddProjectSummaryBars, "finishdates", ObjMilestones)
                Try
                    Select Case typeofsymbology
                        Case 1
                            ' The task value is fetched again here. It becomes the first input of
                            ' the finish tag string.
                            ScrapColor = MPCAltezo.GetTaskValue(tsk, MPCMain.projectrefreshvariable, ObjProject, ObjMilestones)
                            If MPCWizMain.ptemplatename = "projectreport" Then
                                MPCAltezo.GetTaskValue(tsk, MPCWizMain.FinishSymbolTextLine1, ObjProject, ObjMilestones)
                            End If
                            ' A positive icon number from IconSymbolForTask replaces the default
                            ' symbol index. Otherwise critical tasks get 4 when icriticaltasksRed
                            ' is 1, and every other task gets 3. Example: icon 0, critical, red on
                            ' gives 4; icon 7 gives 7 on either branch.
                            Dim tempint As Integer = MPCIconField.IconSymbolForTask(tsk, 0, ObjProject, ObjMilestones)
                            If tsk.Critical And MPCWizMain.icriticaltasksRed = 1 Then
                                tagstring = MPCWizFns.GetSymbolTagString(ScrapColor, "finish", MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                                                        MPCWizMain.FinishSymbolTextLine3, MPCWizMain.FinishSymbolNoteField)
                                ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.Finish), If(tempint > 0, tempint, 4), 0, 0, 0,
                                                                   0,
                                                                   0, finishhour, finishminute, MPCWizMain.TempFinishSymtext1,
                                                                   MPCWizMain.TempFinishSymtext2, MPCWizMain.TempFinishSymtext3, tagstring)
                            Else
                                tagstring = MPCWizFns.GetSymbolTagString(ScrapColor, "finish", MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                                                        MPCWizMain.FinishSymbolTextLine3, MPCWizMain.FinishSymbolNoteField)
                                ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.Finish), If(tempint > 0, tempint, 3), 0, 0, 0,
                                                                   0,
                                                                   0, finishhour, finishminute, MPCWizMain.TempFinishSymtext1,
                                                                   MPCWizMain.TempFinishSymtext2, MPCWizMain.TempFinishSymtext3, tagstring)
                            End If
                            ' The task hyperlink goes on symbol 1 of the row, the finish symbol
                            ' just added.
                            MPCWizMain.hyperlinkstring = tsk.HyperlinkAddress
                            If Len(MPCWizMain.hyperlinkstring) > 3 Then
                                'save the fact that the next 
                                ObjMilestones.SetSymbolHyperlink(MPCWizMain.currentrow, 1, MPCWizMain.hyperlinkstring)
                            End If
                            ' For any note field other than 'none', the note is re-read as a raw
                            ' task value and reformatted with FormatSymbolText. This replaces the
                            ' GetSymbolNoteorText result taken before the Select.
                            If MPCWizMain.FinishSymbolNoteField <> "none" Then
                                MPCWizMain.FinishSymbolNoteString = MPCAltezo.GetTaskValue(tsk, MPCWizMain.FinishSymbolNoteField, ObjProject, ObjMilestones)
                                MPCWizMain.FinishSymbolNoteString = MPCWizFns.FormatSymbolText(MPCWizMain.FinishSymbolNoteString, MPCWizMain.FinishSymbolNoteField)
                            End If
                            'if we have an icon and it is one of the wizard variant that supports it
                            If tempint > 0 AndAlso MPCIconField.IsRolledUpFinishDates(MPCWizMain.ptemplatename) Then MPCIconField.AlternateIconLevel(ObjMilestones, MPCWizMain.currentrow, 1)
                            ' Sets the RollUpToSummaryBar property of symbol 1 to On for each row
                            ' drawn in Case 1.
                            ObjMilestones.setsymbolproperty(MPCWizMain.currentrow, 1, "RollUpToSummaryBar", "On")

                            ' set up summary bar - rollup is set globally


                            MPCWizFns.AddNoteToLastSymbolOnRow(ObjMilestones, MPCWizMain.currentrow, MPCWizMain.FinishSymbolNoteString)
                            ' TS and currenttask are set here and again after the Select, so both
                            ' point at this task whichever case ran.
                            MPCWizMain.TS = tsk
                            MPCWizMain.currenttask = MPCWizMain.currentrow
                            ' Percent-complete marking targets symbol 1, the finish symbol added
                            ' above.
                            MPCAltezo.MilesSetPercentCompleteMilestone(tsk, MPCWizMain.currentrow, 1, ObjProject, ObjMilestones)

                        ' Summary pair: a start symbol with 1 and 2 in the fourth and fifth
                        ' AddSymbol positions, then a finish symbol with index 2 and zeros there.
                        ' DateComparison and Finishplusstatus draw summaries with the same
                        ' pattern.
                        Case 2
                            'start bars
                            If MPCWizMain.FinishSymbolTextLine1 <> "none" Then
                                ' The two branches differ only in the note field. When the first
                                ' finish text line is 'none', the start tag is also built with
                                ' 'none' as its note field.
                                tagstringstart = MPCWizFns.GetSymbolTagString(ScrapColor, "Start", MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                                                    MPCWizMain.FinishSymbolTextLine3, MPCWizMain.FinishSymbolNoteField)
                            Else
                                tagstringstart = MPCWizFns.GetSymbolTagString(ScrapColor, "Start", MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                                                    MPCWizMain.FinishSymbolTextLine3, "none")
                            End If

                            ' The start time is read only on this path, and a failed read gives
                            ' 0:00.
                            starthour = 0
                            startminute = 0
                            Try
                                starthour = Hour(tsk.Start)
                                startminute = Minute(tsk.Start)
                            Catch ex As Exception
                            End Try
                            If MPCWizMain.iAddProjectSummaryBars = 1 Then
                                ' The start symbol carries the finish text lines. The note is
                                ' attached straight after it, while it is still the last symbol on
                                ' the row.
                                ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.Start), 1, 1, 2, 0,
                                                                     0,
                                                                     0, starthour, startminute, MPCWizMain.TempFinishSymtext1,
                                                                     MPCWizMain.TempFinishSymtext2, MPCWizMain.TempFinishSymtext3, tagstringstart)
                                MPCWizFns.AddNoteToLastSymbolOnRow(ObjMilestones, MPCWizMain.currentrow, MPCWizMain.FinishSymbolNoteString)
                                ' The finish half gets a tag with every text field set to 'none'
                                ' and empty texts, so only the start symbol is labelled.
                                MPCWizMain.SymbolTagString = MPCWizFns.GetSymbolTagString(ScrapColor, "Finish", "none", "none", "none", "none")
                                ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.Finish), 2, 0, 0, 0,
                                                                        0,
                                                                        0, finishhour, finishminute, "",
                                                                        "", "", MPCWizMain.SymbolTagString)
                            End If
                    End Select
                Catch exception1 As Exception
                    MPCWizFns.Logerrormessage("E4", "finishdates")
                    GoTo nextone
                End Try
                ' ScrapColor is reused as the progress text. Row 3 of 10 gives 'Task:3 of: 10'.
                ScrapColor = "Task:" & MPCWizMain.currentrow.ToString & " of: " & rowcount.ToString
                'passing objmileweek through crashes the program in winws98
                CommonFunctions.Refreshstatusform(ScrapColor, ObjMilestones)
                ' The page check runs after every drawn row, summary pairs included.
                MPCWizFns.Checkfornewpage(ObjMilestones)
                MPCWizMain.TS = tsk
                MPCWizMain.currenttask = MPCWizMain.currentrow
            End If
nextone:
        Next

        ' Custom template value sets are written once, after every task has been drawn.
        If MPCWizMain.WhichMain = "customtemplate" Then MPCDataGraphs.PutOutValueSetsCustom(ObjProject, ObjMilestones)

    End Sub

    ''' <summary>
    ''' Draws one finish symbol for each dated task, in one of two styles chosen by kind.
    ''' 'vsbaseline' pairs it with the baseline finish; any other value colours it by progress
    ''' against the status date. offset records which symbol on the row is the task's own finish, so
    ''' the hyperlink, note and percent complete land on it.
    ''' </summary>
    Public Sub FinishMilestoneVariants(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object, ByVal kind As String)
        Dim ScrapColor As String
        Dim rowcount As Integer
        Dim indexorigin As Short
        ' today starts as the system date. It is replaced by the project status date when MDateChk
        ' accepts that date, and a failed conversion keeps the system date.
        Dim today As DateTime = DateAndTime.Today

        MPCWizMain.FNname = "FinishMilestoneVariants"
        Try
            If MPCWizFns.MDateChk(MPCWizMain.projectstatusdate, ObjMilestones) Then

                    today = CDate(MPCWizMain.projectstatusdate)
            End If
        Catch ex As Exception

        End Try
        MPCWizFns.ApplyAGanttView(ObjProject, ObjMilestones)
        MPCWizMain.FinishSymbolNoteString = ""
        ' Unlike Finishdates, summary bar display is turned off here even for the custom template.
        ObjMilestones.setsummarybardisplay(0)
        rowcount = MPCWizFns.Getcountoftasks(MPCWizMain.tasks, ObjProject, ObjMilestones)
        MPCWizMain.bnotesok = True

        ' LinesPerPage is applied only between 4 and 299 and not for the custom template, as in
        ' the other routines.
        If MPCWizMain.LinesPerPage > 3 And MPCWizMain.LinesPerPage < 300 Then
            If MPCWizMain.WhichMain <> "customtemplate" Then
                ObjMilestones.setlinesperpage(MPCWizMain.LinesPerPage)
            End If
        End If
        For Each tsk In MPCWizMain.tasks
            If tsk IsNot Nothing Then
                If MPCWizMain.Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                Try

                    ' Same filters as Finishdates, including rewriting a level below 1 to 20 in
                    ' the shared setting.
                    If MPCWizMain.useroutlinelevel < 1 Then MPCWizMain.useroutlinelevel = 20
                    If (tsk.OutlineLevel > MPCWizMain.useroutlinelevel) Then
                        GoTo nextone
                    End If
                    If tsk.OutlineLevel > 20 Then
                        GoTo nextone
                    End If
                    If Len(MPCWizMain.SelectionFlag) > 3 Then
                        If MPCAltezo.TaskSelectFlag(tsk) = False Then
                            GoTo nextone
                        End If
                    End If

                    If tsk.Active = False Then GoTo nextone
                    ' The row is claimed before any symbol work and is not handed back, so an
                    ' undated or failing task leaves a row with columns but no symbol.
                    MPCWizMain.currentrow = MPCWizMain.currentrow + 1
                    MPCWizMain.currenttask = MPCWizMain.currentrow
                    ScrapColor = MPCAltezo.GetTaskValue(tsk, MPCMain.projectrefreshvariable, ObjProject, ObjMilestones)
                Catch exception1 As Exception
                    MPCWizFns.Logerrormessage("E1", "FinishMilestoneVariants")
                    GoTo nextone
                End Try
                Try

                    MPCTasks.PutOutColumnValues(tsk, MPCWizMain.currentrow, ObjProject, ObjMilestones, False)
                    'save the fact that the next 
                    MPCWizMain.hyperlinkstring = tsk.HyperlinkAddress
                    If Len(MPCWizMain.hyperlinkstring) > 3 Then
                        ObjMilestones.SetTasklineHyperlink(MPCWizMain.currentrow, MPCWizMain.hyperlinkstring)
                    End If
                    MPCWizFns.Putouttaskcelltags(MPCWizMain.currentrow, tsk, ObjProject, ObjMilestones)
                    MPCAltezo.CheckEarlyLateDates(tsk.Start)
                    MPCAltezo.CheckEarlyLateDates(tsk.Finish)
                    ' The outline level is written in the same Try as the columns, so a failure
                    ' there is logged as E2.
                    indexorigin = tsk.OutlineLevel
                    MPCAltezo.SetFixOutlineLevel(CShort(MPCWizMain.currentrow), indexorigin, ObjProject, ObjMilestones)
                Catch exception1 As Exception
                    MPCWizFns.Logerrormessage("E2", "FinishMilestoneVariants")
                    GoTo nextone
                End Try
                Try
                    ' Only tasks whose Finish passes MDateChk get a symbol. The others jump to
                    ' nextone, which also skips the progress refresh and the page check for that
                    ' row.
                    If MPCWizFns.MDateChk(tsk.Finish, ObjMilestones) Then
                        Dim d = CDate(tsk.Finish)
                        Dim hr = Hour(d)
                        Dim mn = Minute(d)
                        ' The finish date, its hour and minute, and the formatted date string are
                        ' computed once and reused by every AddSymbol call below.
                        Dim fmt = MPCWizFns.FormatTheDateStringShort(ObjMilestones, d)

                        MPCWizMain.TempFinishSymtext1 = MPCWizFns.GetSymbolNoteorText(MPCWizMain.FinishSymbolTextLine1, tsk,
                                                                                        ObjProject, ObjMilestones)
                        MPCWizMain.TempFinishSymtext2 = MPCWizFns.GetSymbolNoteorText(MPCWizMain.FinishSymbolTextLine2, tsk,
                                                                                        ObjProject, ObjMilestones)
                        MPCWizMain.TempFinishSymtext3 = MPCWizFns.GetSymbolNoteorText(MPCWizMain.FinishSymbolTextLine3, tsk,
                                                                                        ObjProject, ObjMilestones)
                        ' The note is resolved with GetSymbolNoteorText. For any field other than
                        ' 'none' it is then replaced by the raw task value formatted with
                        ' FormatSymbolText.
                        MPCWizMain.FinishSymbolNoteString = MPCWizFns.GetSymbolNoteorText(MPCWizMain.FinishSymbolNoteField, tsk,
                                                                                    ObjProject, ObjMilestones)

                        If MPCWizMain.FinishSymbolNoteField <> "none" Then
                            MPCWizMain.FinishSymbolNoteString = MPCAltezo.GetTaskValue(tsk, MPCWizMain.FinishSymbolNoteField,
                                                                                     ObjProject, ObjMilestones)
                            MPCWizMain.FinishSymbolNoteString = MPCWizFns.FormatSymbolText(MPCWizMain.FinishSymbolNoteString, MPCWizMain.FinishSymbolNoteField)
                        End If

                        tagstring = MPCWizFns.GetSymbolTagString(ScrapColor, "finish", MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                                                 MPCWizMain.FinishSymbolTextLine3, MPCWizMain.FinishSymbolNoteField)
                        ' offset starts at 1: the task's finish is the first symbol unless the
                        ' baseline is drawn ahead of it.
                        Dim offset = 1
                        ' Only the exact string 'vsbaseline' selects the baseline comparison.
                        ' Every other kind uses the status colouring below.
                        If kind = "vsbaseline" Then
                            If MPCWizFns.MDateChk(tsk.BaselineFinish, ObjMilestones) Then
                                Dim d2 = CDate(tsk.BaselineFinish)
                                Dim fmt2 = MPCWizFns.FormatTheDateStringShort(ObjMilestones, d2)
                                ' The baseline tag is the task value with ',BaselineFinish'
                                ' appended, and the baseline symbol has no text lines.
                                Dim baselinetag = ScrapColor + ",BaselineFinish"

                                ' The earlier date is drawn first, with 3 and 2 in the fourth and
                                ' fifth positions. Baseline 1 March and finish 10 March: baseline
                                ' (index 5) first, finish second, offset 2. Finish 1 March and
                                ' baseline 10 March: finish first, offset 1. Equal dates put the
                                ' baseline first.
                                If d2 <= d Then
                                    ObjMilestones.AddSymbol(MPCWizMain.currentrow, fmt2, 5, 3, 2, 0,
                                                                          0,
                                                                          0, Hour(d2), Minute(d2), "",
                                                                          "", "", baselinetag)
                                    ObjMilestones.AddSymbol(MPCWizMain.currentrow, fmt, 3, 0, 0, 0,
                                                  0,
                                                  0, hr, mn, MPCWizMain.TempFinishSymtext1,
                                                  MPCWizMain.TempFinishSymtext2, MPCWizMain.TempFinishSymtext3, tagstring)

                                    offset = 2
                                Else
                                    ObjMilestones.AddSymbol(MPCWizMain.currentrow, fmt, 3, 3, 2, 0,
                                                  0,
                                                  0, hr, mn, MPCWizMain.TempFinishSymtext1,
                                                  MPCWizMain.TempFinishSymtext2, MPCWizMain.TempFinishSymtext3, tagstring)

                                    ObjMilestones.AddSymbol(MPCWizMain.currentrow, fmt2, 5, 0, 0, 0,
                                                                          0,
                                                                          0, Hour(d2), Minute(d2), "",
                                                                          "", "", baselinetag)
                                    offset = 1

                                End If

                            Else
                                ' Without a valid baseline only the finish symbol is drawn, and
                                ' offset stays 1.
                                ObjMilestones.AddSymbol(MPCWizMain.currentrow, fmt, 3, 0, 0, 0,
                                                  0,
                                                  0, hr, mn, MPCWizMain.TempFinishSymtext1,
                                                  MPCWizMain.TempFinishSymtext2, MPCWizMain.TempFinishSymtext3, tagstring)
                            End If
                        Else
                            ' Status colour: 100 percent or more gives 1; otherwise a finish
                            ' before today gives 5, and one on or after today gives 3. With status
                            ' date 15 June, a task 40 percent done and due 10 June gives 5, and
                            ' one due 20 June gives 3.
                            Dim ipercent As Double = 0
                            Try
                                 ' A percent complete that cannot be read counts as 0, so the task
                                 ' falls through to the date test.
                                 ipercent = CDbl(tsk.PercentComplete)
                            Catch ex As Exception
                                ipercent = 0
                            End Try
                            Dim basedcolor As Integer
                            If ipercent >= 100 Then
                                'green
                                basedcolor = 1
                            Else
                                ' When today comes from the system date it is midnight. A task
                                ' finishing later that same day is therefore not before it and
                                ' gets 3.
                                If d < today Then
                                    'red
                                    basedcolor = 5
                                Else
                                    'yellow
                                    basedcolor = 3
                                End If

                            End If


                             ObjMilestones.AddSymbol(MPCWizMain.currentrow, fmt, basedcolor, 0, 0, 0,
                                                         0,
                                                         0, hr, mn, MPCWizMain.TempFinishSymtext1,
                                                         MPCWizMain.TempFinishSymtext2, MPCWizMain.TempFinishSymtext3, tagstring)

                        End If
                        'hyperlink support
                        MPCWizMain.hyperlinkstring = tsk.HyperlinkAddress
                        ' The hyperlink goes on the symbol at offset, the task's own finish,
                        ' whichever order the pair was drawn in.
                        If Len(MPCWizMain.hyperlinkstring) > 3 Then
                            'save the fact that the next 
                            ObjMilestones.SetSymbolHyperlink(MPCWizMain.currentrow, offset, MPCWizMain.hyperlinkstring)
                        End If
                        'now the rolled up note
                        If Len(MPCWizMain.FinishSymbolNoteString & "") > 0 Then
                            ' The note is placed by offset rather than on the last symbol. When
                            ' the baseline falls after the finish, the baseline symbol is last on
                            ' the row.
                            MPCWizFns.PutNoteOnSymbol(ObjMilestones, MPCWizMain.currentrow, offset, MPCWizMain.FinishSymbolNoteString)
                        End If

                        MPCWizMain.TS = tsk
                        MPCWizMain.currenttask = MPCWizMain.currentrow
                        ' Percent complete also targets the finish symbol at offset.
                        MPCAltezo.MilesSetPercentCompleteMilestone(tsk, MPCWizMain.currentrow, offset, ObjProject, ObjMilestones)
                    Else
                        GoTo nextone
                    End If

                Catch exception1 As Exception
                    MPCWizFns.Logerrormessage("E3", "FinishMilestoneVariants")
                    GoTo nextone
                End Try
                ' Progress text and page check run only for tasks that reached this point without
                ' a jump to nextone.
                ScrapColor = "Task:" & MPCWizMain.currentrow.ToString & " of: " & rowcount.ToString
                'passing objmileweek through crashes the program in winws98
                CommonFunctions.Refreshstatusform(ScrapColor, ObjMilestones)
                MPCWizFns.Checkfornewpage(ObjMilestones)
            End If
nextone:
        Next

        ' The parameter is ByVal, so this clears only this method's reference. The caller's
        ' variable still refers to the same chart object.
        ObjMilestones = Nothing
        ' errortext becomes 'finish' only when the loop completes. An escape exit leaves it
        ' unchanged.
        MPCMain.errortext = "finish"
    End Sub
    ''' <summary>
    ''' Draws, for each task, its start and finish plus baseline start and finish, actual start and
    ''' finish, and deadline. Each date gets its own symbol index from 3 to 9 when MDateChk accepts
    ''' it, while a summary task gets only a start/finish pair. Each date group has its own handler,
    ''' so a failure in one group is logged and the later groups still run.
    ''' </summary>
    Public Sub DateComparison(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
        MPCWizMain.FNname = "DateComparison"
        ' errortext stays 'start' during the loop. The escape exit leaves it that way, while
        ' cancellation and normal completion set it to 'finish'.
        MPCMain.errortext = "start"
        Dim rowcount As Integer
        Dim TaskValueString As String = ""
        Dim startnote As String = ""
        Dim finishnote As String = ""
        Dim tsk As Microsoft.Office.Interop.MSProject.Task
        Dim tempfinishnote As String
        Dim tempstartnote As String

        ' LinesPerPage is applied only between 4 and 299 and not for the custom template.
        If MPCWizMain.LinesPerPage > 3 And MPCWizMain.LinesPerPage < 300 Then
            If MPCWizMain.WhichMain <> "customtemplate" Then
                ObjMilestones.setlinesperpage(MPCWizMain.LinesPerPage)
            End If
        End If
        ' The task total is used only in the progress text.
        rowcount = MPCWizFns.Getcountoftasks(MPCWizMain.tasks, ObjProject, ObjMilestones)
        ' tsk is the local declared above, not the module field.
        For Each tsk In MPCWizMain.tasks
            Try
                ' Times are read before the Nothing check. The empty Catch absorbs the failure for
                ' a Nothing task, and the check below then skips it.
                finishhour = 0
                finishminute = 0
                starthour = 0
                startminute = 0
                Try
                    finishhour = Hour(tsk.Finish)
                    finishminute = Minute(tsk.Finish)
                Catch ex As Exception
                End Try
                Try
                    starthour = Hour(tsk.Start)
                    startminute = Minute(tsk.Start)
                Catch ex As Exception
                End Try


                If tsk Is Nothing Then GoTo nextone
                ' The level is compared as stored, without the rewrite of values below 1 that
                ' Finishdates and FinishMilestoneVariants apply.
                If tsk.OutlineLevel > MPCWizMain.useroutlinelevel Then
                    GoTo nextone
                End If

                ' And evaluates both sides, so TaskSelectFlag is called for every task even when
                ' the flag is three characters or fewer.
                If Len(MPCWizMain.SelectionFlag) > 3 And Not MPCAltezo.TaskSelectFlag(tsk) Then
                    GoTo nextone
                End If

                If tsk.Active = False Then
                    GoTo nextone
                End If
                MPCWizMain.currentrow = MPCWizMain.currentrow + 1
                MPCWizMain.currenttask = MPCWizMain.currentrow
                ' Cancelling jumps to finished, past the ObjMilestones = Nothing line, and still
                ' sets errortext to 'finish'. The escape key below instead leaves the Sub with
                ' errortext at 'start'.
                If MPCMain.bcanceltasks = True Then GoTo finished

                If MPCWizMain.Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                If tsk Is Nothing Then GoTo nextone
                MPCTasks.PutOutColumnValues(tsk, MPCWizMain.currentrow, ObjProject, ObjMilestones, False)
                'save the fact that the next 
                MPCWizMain.hyperlinkstring = tsk.HyperlinkAddress
                If Len(MPCWizMain.hyperlinkstring) > 3 Then
                    ObjMilestones.SetTasklineHyperlink(MPCWizMain.currentrow, MPCWizMain.hyperlinkstring)
                End If
                MPCWizFns.Putouttaskcelltags(MPCWizMain.currentrow, tsk, ObjProject, ObjMilestones)
                MPCAltezo.CheckEarlyLateDates(tsk.Start)
                MPCAltezo.CheckEarlyLateDates(tsk.Finish)
                MPCAltezo.SetFixOutlineLevel(MPCWizMain.currentrow, tsk.OutlineLevel, ObjProject, ObjMilestones)
                startnote = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.StartSymbolTextLine1, ObjProject, ObjMilestones)
                finishnote = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.FinishSymbolTextLine1, ObjProject, ObjMilestones)
                TaskValueString = MPCAltezo.GetTaskValue(tsk, MPCMain.projectrefreshvariable, ObjProject, ObjMilestones)
                tempfinishnote = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.FinishSymbolNoteField, ObjProject, ObjMilestones)
                tempstartnote = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.StartSymbolNoteField, ObjProject, ObjMilestones)
                tagstringstart = MPCWizFns.GetSymbolTagString(TaskValueString, "Start", MPCWizMain.StartSymbolTextLine1, MPCWizMain.StartSymbolTextLine2,
                                                                        MPCWizMain.StartSymbolTextLine3, MPCWizMain.StartSymbolNoteField)
                tagstringfinish = MPCWizFns.GetSymbolTagString(TaskValueString, "Finish", MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                                           MPCWizMain.FinishSymbolTextLine3, MPCWizMain.FinishSymbolNoteField)
            Catch exception1 As Exception
                MPCWizFns.Logerrormessage("E1", "DateComparison")
                GoTo nextone
            End Try
            ' Summary branch: a start symbol with the 1, 2 pattern and a finish symbol with index
            ' 2. Each is followed at once by its note, so AddNoteToLastSymbolOnRow finds the right
            ' symbol.
            If tsk.Summary = True Then

                ' For summaries the first text lines are replaced by raw task values, without the
                ' formatting applied by Getformattedsymbolornotetext above.
                startnote = MPCAltezo.GetTaskValue(tsk, MPCWizMain.StartSymbolTextLine1, ObjProject, ObjMilestones)
                finishnote = MPCAltezo.GetTaskValue(tsk, MPCWizMain.FinishSymbolTextLine1, ObjProject, ObjMilestones)
                ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.Start), 1, 1, 2, 0,
                                                            0,
                                                            0, starthour, startminute, startnote,
                                                            "", "", tagstringstart)

                tempstartnote = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.StartSymbolNoteField, ObjProject, ObjMilestones)
                tempfinishnote = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.FinishSymbolNoteField, ObjProject, ObjMilestones)
                MPCWizFns.AddNoteToLastSymbolOnRow(ObjMilestones, MPCWizMain.currentrow, tempstartnote)


                ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.Finish), 2, 0, 0, 0,
                                                            0,
                                                            0, finishhour, finishminute, finishnote,
                                                            "", "", tagstringfinish)
                MPCWizFns.AddNoteToLastSymbolOnRow(ObjMilestones, MPCWizMain.currentrow, tempfinishnote)
            Else
                ' The non-summary start and finish symbols (indexes 3 and 4) are drawn only when
                ' MDateChk accepts the date.
                If MPCWizFns.MDateChk(tsk.Start, ObjMilestones) Then
                    ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.Start), 3, 0, 0, 0,
                                                           0,
                                                           0, starthour, startminute, startnote,
                                                           "", "", tagstringstart)
                End If
                tempstartnote = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.StartSymbolNoteField, ObjProject, ObjMilestones)
                tempfinishnote = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.FinishSymbolNoteField, ObjProject, ObjMilestones)
                ' This note attaches to whatever is last on the row. It lands on the start symbol
                ' only when that symbol was just added.
                MPCWizFns.AddNoteToLastSymbolOnRow(ObjMilestones, MPCWizMain.currentrow, tempstartnote)
                If MPCWizFns.MDateChk(tsk.Finish, ObjMilestones) Then
                    ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.Finish), 4, 0, 0, 0,
                                                            0,
                                                            0, finishhour, finishminute, finishnote,
                                                            "", "", tagstringfinish)

                End If

                MPCWizFns.AddNoteToLastSymbolOnRow(ObjMilestones, MPCWizMain.currentrow, tempfinishnote)
                MPCWizMain.hyperlinkstring = tsk.HyperlinkAddress
                ' The hyperlink goes on symbol 1, which is the start symbol when Start is valid.
                If Len(MPCWizMain.hyperlinkstring) > 3 Then
                    'save the fact that the next 
                    ObjMilestones.SetSymbolHyperlink(MPCWizMain.currentrow, 1, MPCWizMain.hyperlinkstring)
                End If
                ' PutOutNotes also targets symbol 1 of the row.
                MPCAltezo.PutOutNotes(tsk, MPCWizMain.currentrow, 1, ObjMilestones)
                Try
                    'is it dated?  does it have a start?
                    Try
                        ' Baseline times overwrite the shared hour fields only when the baseline
                        ' date is valid. An invalid date also skips its symbol, so stale times are
                        ' not drawn.
                        If MPCWizFns.MDateChk(tsk.BaselineStart, ObjMilestones) Then
                            starthour = Hour(tsk.BaselineStart)
                            startminute = Minute(tsk.BaselineStart)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If MPCWizFns.MDateChk(tsk.BaselineFinish, ObjMilestones) Then
                            finishhour = Hour(tsk.BaselineFinish)
                            finishminute = Minute(tsk.BaselineFinish)
                        End If
                    Catch ex As Exception
                    End Try
                    ' Each extra date symbol gets a tag naming its date kind, with 'none' for
                    ' every text field, so none of them carries text.
                    tagstring = MPCWizFns.GetSymbolTagString(TaskValueString, "baselinestart", "none", "none", "none", "none")
                    If MPCWizFns.MDateChk(tsk.BaselineStart, ObjMilestones) Then
                        ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.BaselineStart), 5, 0, 0, 0,
                                                               0,
                                                               0, starthour, startminute, "",
                                                               "", "", tagstring)
                    End If
                    tagstring = MPCWizFns.GetSymbolTagString(TaskValueString, "baselinefinish", "none", "none", "none", "none")
                    If MPCWizFns.MDateChk(tsk.BaselineFinish, ObjMilestones) Then
                        ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.BaselineFinish), 6, 0, 0, 0,
                                                                0,
                                                                0, finishhour, finishminute, "",
                                                                "", "", tagstring)
                    End If
                Catch exception1 As Exception
                    MPCWizFns.Logerrormessage("E2", "DateComparison")
                End Try
                Try
                    Try
                        ' Actual start and finish follow the same pattern as the baseline group,
                        ' with indexes 7 and 8 and their own E3 handler.
                        If MPCWizFns.MDateChk(tsk.ActualStart, ObjMilestones) Then
                            starthour = Hour(tsk.ActualStart)
                            startminute = Minute(tsk.ActualStart)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If MPCWizFns.MDateChk(tsk.ActualFinish, ObjMilestones) Then
                            finishhour = Hour(tsk.ActualFinish)
                            finishminute = Minute(tsk.ActualFinish)
                        End If
                    Catch ex As Exception
                    End Try
                    tagstring = MPCWizFns.GetSymbolTagString(TaskValueString, "actualstart", "none", "none", "none", "none")
                    If MPCWizFns.MDateChk(tsk.ActualStart, ObjMilestones) Then
                        ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.ActualStart), 7, 0, 0, 0,
                                                              0,
                                                              0, starthour, startminute, "",
                                                              "", "", tagstring)
                    End If
                    tagstring = MPCWizFns.GetSymbolTagString(TaskValueString, "actualfinish", "none", "none", "none", "none")
                    If MPCWizFns.MDateChk(tsk.ActualFinish, ObjMilestones) Then
                        ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.ActualFinish), 8, 0, 0, 0,
                                                                0,
                                                                0, finishhour, finishminute, "",
                                                                "", "", tagstring)
                    End If
                Catch exception1 As Exception
                    MPCWizFns.Logerrormessage("E3", "DateComparison")
                End Try
                Try
                    If MPCWizFns.MDateChk(tsk.Deadline, ObjMilestones) Then
                        ' The deadline time reuses finishhour and finishminute. They are read only
                        ' by the deadline symbol (index 9), which is drawn only when the deadline
                        ' is valid.
                        finishhour = Hour(tsk.Deadline)
                        finishminute = Minute(tsk.Deadline)
                    End If
                Catch ex As Exception
                End Try
                Try
                    tagstring = MPCWizFns.GetSymbolTagString(TaskValueString, "deadline", "none", "none", "none", "none")
                    If MPCWizFns.MDateChk(tsk.Deadline, ObjMilestones) Then
                        ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.Deadline), 9, 0, 0, 0,
                                                                0,
                                                                0, finishhour, finishminute, "",
                                                                "", "", tagstring)
                    End If
                Catch exception1 As Exception
                    MPCWizFns.Logerrormessage("E4", "DateComparison")
                End Try
            End If
            ' Runs for summary and non-summary tasks alike: progress text, page check and TS.
            Try
                TaskValueString = "Task:" & MPCWizMain.currentrow.ToString & " of: " & rowcount.ToString
                'passing objmileweek through crashes the program in winws98
                CommonFunctions.Refreshstatusform(TaskValueString, ObjMilestones)
                MPCWizFns.Checkfornewpage(ObjMilestones)
                MPCWizMain.TS = tsk

                tempfinishnote = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.FinishSymbolNoteField, ObjProject, ObjMilestones)
                tempstartnote = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.StartSymbolNoteField, ObjProject, ObjMilestones)
            Catch exception1 As Exception
                MPCWizFns.Logerrormessage("E5", "DateComparison")
            End Try
nextone:
        Next
        ' Clears only this method's ByVal copy of the reference. A cancelled run skips this line
        ' through the finished label.
        ObjMilestones = Nothing
finished:
        MPCMain.errortext = "finish"

    End Sub
    ''' <summary>
    ''' Writes a status digit into column 2 and draws a finish symbol for each leaf task (4 when
    ''' critical, 3 otherwise), or a start/finish pair for each summary. Unlike Finishdates it
    ''' ignores icons and the red-critical setting. For the custom template it writes value sets
    ''' after every task rather than once at the end.
    ''' </summary>
    Public Sub Finishplusstatus(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)

        MPCWizMain.FNname = "FinishPlusStatus"
        Dim ScrapColor As String
        Dim rowcount As Integer
        Dim tsk1 As Microsoft.Office.Interop.MSProject.Task
        MPCMain.errortext = "start"
        If MPCWizMain.LinesPerPage > 3 And MPCWizMain.LinesPerPage < 300 Then
            If MPCWizMain.WhichMain <> "customtemplate" Then
                ObjMilestones.setlinesperpage(MPCWizMain.LinesPerPage)
            End If
        End If
        rowcount = MPCWizFns.Getcountoftasks(MPCWizMain.tasks, ObjProject, ObjMilestones)
        ' The whole task body sits in one Try, so any failure logs E1 and skips the rest of that
        ' row, including the progress refresh.
        For Each tsk1 In MPCWizMain.tasks
            Try
                If tsk1 Is Nothing Then GoTo nextone
                If tsk1.OutlineLevel > MPCWizMain.useroutlinelevel Then
                    GoTo nextone
                End If
                If Len(MPCWizMain.SelectionFlag) > 3 And Not MPCAltezo.TaskSelectFlag(tsk1) Then
                    GoTo nextone
                End If

                If tsk1.Active = False Then GoTo nextone
                MPCWizMain.currentrow = MPCWizMain.currentrow + 1
                MPCWizMain.currenttask = MPCWizMain.currentrow
                ' Both cancellation and escape leave the Sub immediately, leaving errortext at
                ' 'start'.
                If MPCMain.bcanceltasks Then Exit Sub

                If MPCWizMain.Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub

                ' The task value feeds both tag strings, which are built before the column values
                ' are written.
                ScrapColor = MPCAltezo.GetTaskValue(tsk1, MPCMain.projectrefreshvariable, ObjProject, ObjMilestones)
                tagstringstart = MPCWizFns.GetSymbolTagString(ScrapColor, "Start", MPCWizMain.StartSymbolTextLine1, MPCWizMain.StartSymbolTextLine2,
                                                                     MPCWizMain.StartSymbolTextLine3, MPCWizMain.StartSymbolNoteField)
                tagstringfinish = MPCWizFns.GetSymbolTagString(ScrapColor, "Finish", MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                                         MPCWizMain.FinishSymbolTextLine3, MPCWizMain.FinishSymbolNoteField)

                If tsk1 Is Nothing Then GoTo nextone

                MPCTasks.PutOutColumnValues(tsk1, MPCWizMain.currentrow, ObjProject, ObjMilestones, False)

                'add in a status symbol
                Dim newchar As String
                ' Status digit from PercentComplete: 0 gives '2', 100 gives '1', and anything in
                ' between, such as 40, gives '3'.
                If tsk1.PercentComplete = 0 Then
                    newchar = "2"
                Else
                    If tsk1.PercentComplete = 100 Then
                        newchar = "1"
                    Else
                        newchar = "3"
                    End If
                End If
                ' The digit is written after PutOutColumnValues, so it replaces anything that call
                ' placed in column 2.
                ObjMilestones.putcell(MPCWizMain.currentrow, 2, newchar)

                'save the fact that the next 
                MPCWizMain.hyperlinkstring = tsk1.HyperlinkAddress
                If Len(MPCWizMain.hyperlinkstring) > 3 Then
                    ObjMilestones.SetTasklineHyperlink(MPCWizMain.currentrow, MPCWizMain.hyperlinkstring)
                End If

                MPCWizFns.Putouttaskcelltags(MPCWizMain.currentrow, tsk1, ObjProject, ObjMilestones)
                ' In this routine the early/late date checks run only for summary tasks.
                If tsk1.Summary Then
                    MPCAltezo.CheckEarlyLateDates(tsk1.Start)
                    MPCAltezo.CheckEarlyLateDates(tsk1.Finish)
                End If
                MPCAltezo.SetFixOutlineLevel(MPCWizMain.currentrow, tsk1.OutlineLevel, ObjProject, ObjMilestones)
                Dim startnote1 As String = MPCWizFns.Getformattedsymbolornotetext(tsk1, MPCWizMain.FinishSymbolTextLine1, ObjProject, ObjMilestones)
                Dim finishnote1 As String = MPCWizFns.Getformattedsymbolornotetext(tsk1, MPCWizMain.FinishSymbolTextLine2, ObjProject, ObjMilestones)
                Dim finishnote2 As String = MPCWizFns.Getformattedsymbolornotetext(tsk1, MPCWizMain.FinishSymbolTextLine3, ObjProject, ObjMilestones)
                ' Both times are read inside empty Catch blocks, so a date that cannot be read
                ' gives 0:00.
                finishhour = 0
                finishminute = 0
                Try
                    finishhour = Hour(tsk1.Finish)
                    finishminute = Minute(tsk1.Finish)
                Catch ex As Exception
                End Try
                starthour = 0
                startminute = 0
                Try
                    starthour = Hour(tsk1.Start)
                    startminute = Minute(tsk1.Start)
                Catch ex As Exception
                End Try

                If tsk1.Summary = False Then
                    If tsk1.Critical = True Then
                        ' Criticality alone chooses index 4 over 3 here; no setting is consulted.
                        ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk1.Finish), 4, 0, 0, 0,
                                                               0,
                                                               0, finishhour, finishminute, CStr(startnote1),
                                                               CStr(finishnote1), CStr(finishnote2), tagstringfinish)
                    Else
                        ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk1.Finish), 3, 0, 0, 0,
                                                               0,
                                                               0, finishhour, finishminute, CStr(startnote1),
                                                               CStr(finishnote1), CStr(finishnote2), tagstringfinish)
                    End If
                    MPCWizMain.hyperlinkstring = tsk1.HyperlinkAddress
                    If Len(MPCWizMain.hyperlinkstring) > 3 Then
                        'save the fact that the next 
                        ObjMilestones.SetSymbolHyperlink(MPCWizMain.currentrow, 1, MPCWizMain.hyperlinkstring)
                    End If


                  ' PutOutNotes targets symbol 1, the leaf's only symbol.
                  MPCAltezo.PutOutNotes(tsk1, MPCWizMain.currentrow, 1, ObjMilestones)

                End If

                If tsk1.Summary = True Then
                    ' The summary pair uses the same 1, 2 start pattern as the other routines,
                    ' with the finish texts on the start symbol only.
                    ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk1.Start), 1, 1, 2, 0,
                                                                 0,
                                                                 0, starthour, startminute, startnote1,
                                                                 finishnote1, finishnote2, tagstringstart)
                    ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk1.Finish), 2, 0, 0, 0,
                                                                     0,
                                                                     0, finishhour, finishminute, "",
                                                                     "", "", tagstringfinish)
                End If

                ' With a note field set, the note goes on the last symbol: the only symbol for a
                ' leaf, or the finish symbol of a summary pair.
                If MPCWizMain.FinishSymbolNoteField <> "none" Then
                    MPCWizMain.FinishSymbolNoteString = MPCWizFns.Getformattedsymbolornotetext(tsk1, MPCWizMain.FinishSymbolNoteField, ObjProject, ObjMilestones)
                    MPCWizFns.AddNoteToLastSymbolOnRow(ObjMilestones, MPCWizMain.currentrow, MPCWizMain.FinishSymbolNoteString)
                End If

                ' Progress text and page check run inside the Try, once per drawn row.
                ScrapColor = "Task:" & MPCWizMain.currentrow.ToString & " of: " & rowcount.ToString
                'passing objmileweek through crashes the program in winws98
                CommonFunctions.Refreshstatusform(ScrapColor, ObjMilestones)
                MPCWizFns.Checkfornewpage(ObjMilestones)
                MPCWizMain.TS = tsk1
                ' Custom template value sets are written after every task in this routine.
                If MPCWizMain.WhichMain = "customtemplate" Then MPCDataGraphs.PutOutValueSetsCustom(ObjProject, ObjMilestones)
                ScrapColor = MPCWizMain.TS.OutlineLevel
            Catch exception1 As Exception
                MPCWizFns.Logerrormessage("E1", "FinishPlusStatus")
                GoTo nextone
            End Try
nextone:
        Next

        ObjMilestones = Nothing
    End Sub
    ''' <summary>
    ''' Draws a single finish symbol (index 3) for each milestone that passes InProjectFilter and
    ''' the outline limit, skipping summaries. It claims a row before the tests and hands it back
    ''' when a test fails. It moves the chart to a new page from the row number itself instead of
    ''' calling Checkfornewpage.
    ''' </summary>
    Public Sub ZeroDurationTasks(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
        Dim ScrapColor As String
        MPCWizMain.FNname = "ZeroDurationTasks"
        Dim state As Integer
        Dim TaskValueString As String
        Dim tsk As Microsoft.Office.Interop.MSProject.Task

        MPCMain.errortext = "start"
        ' numberofrows is set to the full task count, including tasks that will be skipped.
        MPCMain.numberofrows = MPCWizMain.tasks.Count
        If MPCWizMain.LinesPerPage > 3 And MPCWizMain.LinesPerPage < 300 Then
            If MPCWizMain.WhichMain <> "customtemplate" Then
                ObjMilestones.setlinesperpage(MPCWizMain.LinesPerPage)
            End If
        End If
        For Each tsk In MPCWizMain.tasks
            Try
                If tsk IsNot Nothing Then
                    ' The project filter is checked only for non-Nothing tasks. A Nothing task
                    ' reaches tsk.Start below, which throws into the E1 handler.
                    If MPCAltezo.InProjectFilter(tsk) = False Then GoTo nextone
                End If
                MPCAltezo.CheckEarlyLateDates(tsk.Start)
                MPCAltezo.CheckEarlyLateDates(tsk.Finish)

                If tsk Is Nothing Then GoTo nextone
                ' The row is claimed here and returned by each later skip, so only drawn
                ' milestones keep a row number.
                MPCWizMain.currentrow = MPCWizMain.currentrow + 1
                MPCWizMain.currenttask = MPCWizMain.currentrow
                ' Cancelling jumps to finished, which also skips the 'No zero duration tasks'
                ' message.
                If MPCMain.bcanceltasks Then GoTo finished

                If MPCWizMain.Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                TaskValueString = MPCAltezo.GetTaskValue(tsk, MPCMain.projectrefreshvariable, ObjProject, ObjMilestones)
                If tsk Is Nothing Then
                    MPCWizMain.currentrow = MPCWizMain.currentrow - 1
                    MPCWizMain.currenttask = MPCWizMain.currentrow
                    GoTo nextone
                End If
                ' An outline-level skip hands the row back, like the checks just before and after
                ' it.
                If tsk.OutlineLevel > MPCWizMain.useroutlinelevel Then
                    MPCWizMain.currentrow = MPCWizMain.currentrow - 1
                    MPCWizMain.currenttask = MPCWizMain.currentrow
                    GoTo nextone
                End If
                ' Only milestones that are not summaries are drawn. Or evaluates both flags, and
                ' either failing test hands the row back.
                If tsk.Milestone = False Or tsk.Summary = True Then
                    MPCWizMain.currentrow = MPCWizMain.currentrow - 1
                    MPCWizMain.currenttask = MPCWizMain.currentrow
                    GoTo nextone
                End If

            Catch exception1 As Exception
                MPCWizFns.Logerrormessage("E1", "zerodurationtasks")
                GoTo nextone
            End Try
            Try

                Dim finishnote As String

                finishhour = 0
                finishminute = 0
                Try
                    finishhour = Hour(tsk.Finish)
                    finishminute = Minute(tsk.Finish)
                Catch ex As Exception
                End Try

                ' From here on a failure logs E2 but keeps the row, since the decrements happen
                ' only in the first Try.
                MPCTasks.PutOutColumnValues(tsk, MPCWizMain.currentrow, ObjProject, ObjMilestones, False)


                MPCWizFns.Putouttaskcelltags(MPCWizMain.currentrow, tsk, ObjProject, ObjMilestones)
                'save the fact that the next 
                MPCWizMain.hyperlinkstring = tsk.HyperlinkAddress
                If Len(MPCWizMain.hyperlinkstring) > 3 Then
                    ObjMilestones.SetTasklineHyperlink(MPCWizMain.currentrow, MPCWizMain.hyperlinkstring)
                End If
                finishnote = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.FinishSymbolTextLine1, ObjProject, ObjMilestones)
                ' The finish note field result is held in StartSymbolNoteString and attached right
                ' after the finish symbol.
                MPCWizMain.StartSymbolNoteString = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.FinishSymbolNoteField, ObjProject, ObjMilestones)
                tagstringfinish = MPCWizFns.GetSymbolTagString(TaskValueString, "Finish", MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                                         MPCWizMain.FinishSymbolTextLine3, MPCWizMain.FinishSymbolNoteField)
                ObjMilestones.AddSymbol(MPCWizMain.currentrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.Finish), 3, 0, 0, 0,
                                                    0,
                                                    0, finishhour, finishminute, finishnote,
                                                    "", "", tagstringfinish)
                MPCWizFns.AddNoteToLastSymbolOnRow(ObjMilestones, MPCWizMain.currentrow, MPCWizMain.StartSymbolNoteString)

                MPCWizMain.hyperlinkstring = tsk.HyperlinkAddress

                If Len(MPCWizMain.hyperlinkstring) > 3 Then
                    'save the fact that the next 
                    ObjMilestones.SetSymbolHyperlink(MPCWizMain.currentrow, 1, MPCWizMain.hyperlinkstring)
                End If

                ' The progress text here shows only the row, with no total.
                ScrapColor = "Task:" & MPCWizMain.currentrow.ToString
                'passing objmileweek through crashes the program in winws98
                CommonFunctions.Refreshstatusform(ScrapColor, ObjMilestones)
                ' A LinesPerPage below 2 is replaced by 12 in the shared setting before the
                ' division, which also keeps the divisor from being zero.
                If MPCWizMain.LinesPerPage < 2 Then MPCWizMain.LinesPerPage = 12
                ' Integer division keeps each page whole. With 12 lines per page: rows 1 to 12
                ' give page 1, row 13 gives page 2, row 25 gives page 3.
                state = (MPCWizMain.currentrow - 1) \ MPCWizMain.LinesPerPage + 1
                ' The page only moves forward: currentpage is raised when the computed page is
                ' higher and is not lowered here.
                If state > MPCMain.currentpage Then
                    ObjMilestones.setcurrentpage(state)
                    MPCMain.currentpage = state
                End If
                MPCWizMain.TS = tsk
                If MPCWizMain.WhichMain = "customtemplate" Then MPCDataGraphs.PutOutValueSetsCustom(ObjProject, ObjMilestones)
            Catch exception1 As Exception
                MPCWizFns.Logerrormessage("E2", "zerodurationtasks")
            End Try
nextone:
        Next
        ' The message depends on currentrow being zero after the loop, so it shows only when no
        ' milestone kept a row and the shared counter was zero on entry.
        If MPCWizMain.currentrow = 0 Then
            ObjMilestones.displaymessagebox("No zero duration tasks")
        End If

finished:
        MPCMain.errortext = "finish"
        ' Clears only the local ByVal reference; the caller's object is unaffected.
        ObjMilestones = Nothing


    End Sub
    ''' <summary>
    ''' put out the baseline milestones
    ''' </summary>
    ''' <param name="ObjProject"></param>
    ''' <param name="ObjMilestones"></param>
    Public Sub TasksBaselinemilestones(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
        ' Draws the baseline finish (index 1) and the current finish (index 2) for each task. For
        ' the slipchart template it also orders them by date, marks overdue tasks, and tracks the
        ' earliest and latest dates so the chart's range can be fitted after the loop. state
        ' serves both as the computed page number and, at the end of each row, as the task's
        ' outline level.
        Dim state As Integer
        Dim StartSymbolTextString As String
        Dim FinishSymbolNoteString As String
        Dim FinishSymbolTextString As String
        Dim TaskValueString As String
        Dim ScrapColor As String
        Dim tsk As Microsoft.Office.Interop.MSProject.Task
        ' mn and mx hold the earliest and latest valid baseline or current finish seen so far.
        ' havemxmn stays False until TrackSlipDate records the first date.
        Dim mn As DateTime, mx As DateTime
        Dim havemxmn As Boolean = False

        MPCWizMain.FNname = "TasksBaselinemilestones"
        MPCMain.errortext = "start"

        ' numberofrows is the full task count, while rowcount below counts through Getcountoftasks
        ' for the progress text.
        MPCMain.numberofrows = MPCWizMain.tasks.Count

        If MPCWizMain.LinesPerPage > 3 And MPCWizMain.LinesPerPage < 300 Then
            If MPCWizMain.WhichMain <> "customtemplate" Then
                ObjMilestones.setlinesperpage(MPCWizMain.LinesPerPage)
            End If
        End If
        Dim rowcount As Integer
        rowcount = MPCWizFns.Getcountoftasks(MPCWizMain.tasks, ObjProject, ObjMilestones)
        For Each tsk In MPCWizMain.tasks
            Try
                ' Early/late checks run before any filter, so skipped tasks still take part. A
                ' Nothing task throws here into the E1 handler.
                MPCAltezo.CheckEarlyLateDates(tsk.Start)
                MPCAltezo.CheckEarlyLateDates(tsk.Finish)

                If tsk Is Nothing Then GoTo nextone
                If tsk.OutlineLevel > MPCWizMain.useroutlinelevel Then
                    GoTo nextone
                End If
                If Len(MPCWizMain.SelectionFlag) > 3 And Not MPCAltezo.TaskSelectFlag(tsk) Then
                    GoTo nextone
                End If

                If tsk.Active = False Then GoTo nextone
                MPCWizMain.currentrow = MPCWizMain.currentrow + 1
                MPCWizMain.currenttask = MPCWizMain.currentrow
                If MPCWizMain.Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                If tsk Is Nothing Then GoTo nextone
                ' Cell tags are written before the columns in this routine; the other routines
                ' write columns first.
                MPCWizFns.Putouttaskcelltags(MPCWizMain.currentrow, tsk, ObjProject, ObjMilestones)
                TaskValueString = MPCAltezo.GetTaskValue(tsk, MPCMain.projectrefreshvariable, ObjProject, ObjMilestones)
                tagstringfinish = MPCWizFns.GetSymbolTagString(TaskValueString, "Finish", MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                                         MPCWizMain.FinishSymbolTextLine3, MPCWizMain.FinishSymbolNoteField)

                MPCTasks.PutOutColumnValues(tsk, MPCWizMain.currentrow, ObjProject, ObjMilestones, False)

                MPCWizMain.hyperlinkstring = tsk.HyperlinkAddress
                If Len(MPCWizMain.hyperlinkstring) > 3 Then
                    ObjMilestones.SetTasklineHyperlink(MPCWizMain.currentrow, MPCWizMain.hyperlinkstring)
                End If
                MPCAltezo.SetFixOutlineLevel(MPCWizMain.currentrow, tsk.OutlineLevel, ObjProject, ObjMilestones)
                ' The three finish text lines label the current finish symbol, while the baseline
                ' symbol has no text.
                StartSymbolTextString = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.FinishSymbolTextLine1, ObjProject, ObjMilestones)
                FinishSymbolTextString = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.FinishSymbolTextLine2, ObjProject, ObjMilestones)
                FinishSymbolNoteString = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.FinishSymbolTextLine3, ObjProject, ObjMilestones)
                finishhour = 0
                finishminute = 0
                ' finishvalid refers to the baseline finish, and actualfinishvalid to the current
                ' Finish, not ActualFinish.
                Dim finishvalid As Boolean = MPCWizFns.MDateChk(tsk.BaselineFinish, ObjMilestones)
                Dim actualfinishvalid = MPCWizFns.MDateChk(tsk.Finish, ObjMilestones)
                Dim iHour As Integer = 0
                Dim iMinute As Integer = 0
                Dim iHour1 As Integer = 0
                Dim iMinute1 As Integer = 0
                ' Each hour and minute pair stays 0 when its date fails MDateChk, and the matching
                ' formatted date stays empty.
                If finishvalid Then
                    iHour = Hour(tsk.BaselineFinish)
                    iMinute = Minute(tsk.BaselineFinish)
                End If
                If actualfinishvalid Then
                    iHour1 = Hour(tsk.Finish)
                    iMinute1 = Minute(tsk.Finish)
                End If
                Dim tempsddate As String = ""
                Dim tempfinishdate As String = ""
                If finishvalid Then
                    tempsddate = MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.BaselineFinish)
                End If
                If actualfinishvalid Then
                    tempfinishdate = MPCWizFns.FormatTheDateStringShort(ObjMilestones, tsk.Finish)
                End If
                ' Both valid dates feed the slip range whatever the template, although the range
                ' is applied only for slipchart.
                If finishvalid Then TrackSlipDate(tsk.BaselineFinish, mn, mx, havemxmn)
                If actualfinishvalid Then TrackSlipDate(tsk.Finish, mn, mx, havemxmn)

                ' FixedUpText is applied to the template name before it is compared with
                ' 'slipchart'.
                If MPCWizFns.FixedUpText(MPCWizMain.ptemplatename) = "slipchart" Then
                    ' overdue needs both dates valid and the current finish strictly later than
                    ' the baseline finish.
                    Dim overdue As Boolean = finishvalid AndAlso actualfinishvalid AndAlso CDate(tsk.Finish) > CDate(tsk.BaselineFinish)
                    Dim usethistaskforpercentcomplete As Integer = 0
                    If (finishvalid AndAlso actualfinishvalid) Then
                        ' The earlier finish is drawn first with 1 and 2 in the fourth and fifth
                        ' positions. Baseline 1 March and finish 15 March: baseline first, then
                        ' finish. On a row with no earlier symbols the count read after the finish
                        ' is 2, and overdue is True, so symbol 2 gets TextPosition 7.
                        If CDate(tsk.BaselineFinish) <= CDate(tsk.Finish) Then
                            ObjMilestones.AddSymbol(MPCWizMain.currentrow, tempsddate, 1, 1, 2, 0,
                                0, 0, iHour, iMinute, "", "", "", TaskValueString & ",BaselineFinish")

                            ObjMilestones.AddSymbol(MPCWizMain.currentrow, tempfinishdate, 2, 0, 0, 0,
                                    0, 0, iHour1, iMinute1,
                                    StartSymbolTextString,
                                    FinishSymbolTextString, FinishSymbolNoteString, tagstringfinish)
                            ' The symbol count is read right after the current finish is added, so
                            ' it gives that symbol's index, converted with SmartStringToInt using
                            ' 0 as its second argument.
                            usethistaskforpercentcomplete = MPCWizFns.SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(MPCWizMain.currentrow), 0)
                        Else ' baseline finish late

                            ' Current finish earlier than baseline: the finish comes first, so the
                            ' count read next is 1 on a row with no earlier symbols, and overdue
                            ' is False.
                            ObjMilestones.AddSymbol(MPCWizMain.currentrow, tempfinishdate, 2, 1, 2, 0,
                                  0, 0, iHour1, iMinute1,
                                  StartSymbolTextString,
                                  FinishSymbolTextString, FinishSymbolNoteString, tagstringfinish)
                            usethistaskforpercentcomplete = MPCWizFns.SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(MPCWizMain.currentrow), 0)


                            ObjMilestones.AddSymbol(MPCWizMain.currentrow, tempsddate, 1, 0, 0, 0,
                                0, 0, iHour, iMinute, "", "", "", TaskValueString & ",BaselineFinish")
                        End If

                    Else
                        ' With one date missing, only the valid one is drawn. The index is
                        ' recorded only for the current finish, and overdue is False because it
                        ' needs both dates.
                        If actualfinishvalid Then
                            ObjMilestones.AddSymbol(MPCWizMain.currentrow, tempfinishdate, 2, 0, 0, 0,
                            0, 0, iHour1, iMinute1,
                            StartSymbolTextString,
                            FinishSymbolTextString, FinishSymbolNoteString, tagstringfinish)
                            usethistaskforpercentcomplete = MPCWizFns.SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(MPCWizMain.currentrow), 0)


                        ElseIf finishvalid Then
                            ObjMilestones.AddSymbol(MPCWizMain.currentrow, tempsddate, 1, 0, 0, 0,
                                 0, 0, iHour, iMinute, "", "", "", TaskValueString & ",BaselineFinish")
                        End If

                    End If
                    ' TextPosition 7 is set only on an overdue current finish whose index was
                    ' recorded.
                    If overdue AndAlso usethistaskforpercentcomplete > 0 Then
                        ObjMilestones.setsymbolproperty(MPCWizMain.currentrow, usethistaskforpercentcomplete, "TextPosition", 7)
                    End If

                Else

                    ' Other templates always draw the baseline before the current finish, whatever
                    ' their dates, each only when valid.
                    If finishvalid Then
                        ObjMilestones.AddSymbol(MPCWizMain.currentrow, tempsddate, 1, 0, 0, 0,
                             0, 0, iHour, iMinute, "", "", "", TaskValueString & ",BaselineFinish")
                    End If
                    If actualfinishvalid Then
                        ObjMilestones.AddSymbol(MPCWizMain.currentrow, tempfinishdate, 2, 0, 0, 0,
                            0, 0, iHour1, iMinute1,
                            StartSymbolTextString,
                            FinishSymbolTextString, FinishSymbolNoteString, tagstringfinish)
                    End If

                End If


                ' The note goes on the last symbol, which in slipchart can be the baseline when
                ' the current finish is earlier.
                MPCWizMain.FinishSymbolNoteString = MPCWizFns.Getformattedsymbolornotetext(tsk, MPCWizMain.FinishSymbolNoteField, ObjProject, ObjMilestones)
                MPCWizFns.AddNoteToLastSymbolOnRow(ObjMilestones, MPCWizMain.currentrow, MPCWizMain.FinishSymbolNoteString)

                ScrapColor = "Task:" & MPCWizMain.currentrow.ToString & " of: " & rowcount.ToString
                'passing objmileweek through crashes the program in winws98
                CommonFunctions.Refreshstatusform(ScrapColor, ObjMilestones)
                ' A LinesPerPage below 2 is rewritten to 12 in the shared setting, as in
                ' ZeroDurationTasks.
                If MPCWizMain.LinesPerPage < 2 Then MPCWizMain.LinesPerPage = 12
                ' Same page arithmetic as ZeroDurationTasks: with 12 lines, rows 1 to 12 map to
                ' page 1 and row 13 to page 2.
                state = (MPCWizMain.currentrow - 1) \ MPCWizMain.LinesPerPage + 1
                ' The page only moves forward; currentpage is raised and never lowered here.
                If state > MPCMain.currentpage Then
                    ObjMilestones.setcurrentpage(state)
                    MPCMain.currentpage = state
                End If
                MPCWizMain.TS = tsk
                If MPCWizMain.WhichMain = "customtemplate" Then MPCDataGraphs.PutOutValueSetsCustom(ObjProject, ObjMilestones)

                MPCWizMain.TS = tsk
                ' state is reused to hold the outline level at the end of the row; the next row
                ' recomputes the page before reading it.
                state = MPCWizMain.TS.OutlineLevel
            Catch exception1 As Exception
                MPCWizFns.Logerrormessage("E1", "TasksBaselinemilestones")
            End Try
nextone:
        Next
        ' After the loop the slipchart range is set from 15 days before the earliest tracked
        ' finish to 15 days after the latest. Finishes from 20 June to 10 August give 5 June to 25
        ' August. Failures here are swallowed.
        If MPCWizFns.FixedUpText(MPCWizMain.ptemplatename) = "slipchart" Then
            If havemxmn Then
                Try
                    Dim d1 = MPCWizFns.FormatTheDateStringShort(ObjMilestones, mn.AddDays(-15))
                    Dim d2 = MPCWizFns.FormatTheDateStringShort(ObjMilestones, mx.AddDays(15))
                    ObjMilestones.setstartandenddates(d1, d2)
                    ' refresh is called only after new dates have been set, inside the same Try.
                    ObjMilestones.refresh()
                Catch ex As Exception

                End Try
            End If
        End If
        ' Clears only this method's ByVal reference.
        ObjMilestones = Nothing

    End Sub
    ''' <summary>
    ''' The first call seeds both bounds with d and sets have; later calls only widen mn or mx.
    ''' Dates 10 June, 5 June and 20 June give mn 5 June and mx 20 June.
    ''' </summary>
    Private Sub TrackSlipDate(d As DateTime, ByRef mn As DateTime, ByRef mx As DateTime, ByRef have As Boolean)
        If Not have Then
            mn = d
            mx = d
            have = True
            Return
        End If
        If d < mn Then mn = d
        If d > mx Then mx = d
    End Sub
End Module
