' Rebuilds the coded symbols on a milestone chart object from the tasks of a Microsoft Project
' plan. It first deletes every symbol on every chart line. It then scans the shared tasks
' collection for the deepest chart row that any included task maps to, and places new symbols only
' when that row is at least 1. For each included task, the symbology chosen through its code index
' selects one of twelve layouts of start, finish, status and baseline symbols; each layout appends
' after the symbols already on the task's row and then addresses the new symbols by their append
' positions. Afterwards the chart's date range may be recomputed, baselines are unhidden and the
' chart is refreshed and kept open.
Imports Microsoft.Office.Interop

Partial Public Module MPCCodedSummary

    ''' <summary>
    ''' ObjProject supplies the plan used for task value lookups and the escape check. ObjMilestones
    ''' is typed as Object, so every chart call on it (getnumberoflines, AddSymbol,
    ''' setsymbolproperty and the rest) is resolved at run time, and any exception it raises is
    ''' caught by the nearest Try block, which logs a code and carries on.
    ''' </summary>
    Public Sub PutOutTasksCodedSymbolsAndBars2(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        CodedOutlineBegin()
        Dim LastAutoSymbol As Integer, thetaskrow As Integer, taskindex As Integer
        Dim msg As String = ""
        Dim maxrow As Integer, Numberofsymbols As Integer
        Dim Row2 As Integer, RowT As Integer, RowB As Integer
        Dim d As Integer
        Dim thesymbolrow As Integer, symbolindex As Integer, symbologytext As String
        Dim tx As String, statusdate As String, tagstring As String, FinishTagstring As String
        Dim thetext As String, Fstring As String, Sstring As String
        Dim BLFstring As String, BLSstring As String
        Dim percentofcomplete As Double, statustime As String
        Dim Early As Integer, EarlyMin As Integer, Late As Integer, LateMin As Integer
        Dim BLSEarly As Integer, BLSLateMin As Integer, BLSEarlyF As Integer, BLSLateMinF As Integer
        Dim ActualStEarly As Integer, ActualStLateMin As Integer
        Dim ScanTotal As Integer, ScanCount As Integer, TaskTotal As Integer, TaskCount As Integer
        Dim CurrentT As MSProject.Task
        FNname = "PutOutTasksCodedSymbolsAndBars2"
        CurrentCodesGetSet(1, ObjMilestones)
        With ObjMilestones
            Logthis("1", "PutOutTasksCodedSymbolsAndBars2", ObjMilestones)
            ' Line count for the clearing pass; it is read again after the deletions, before the
            ' scan.
            maxrow = SmartStringToInt(.getnumberoflines(), 10)
            Try
                ' Every line is cleared before any new symbol is placed, so running the routine
                ' twice gives the same chart rather than doubled symbols. An exception on any line
                ' ends the clearing pass there and logs E1, but the scan and placement still go
                ' ahead.
                For Row2 = 1 To maxrow
                    ' The page for the line is selected before its symbols are counted and
                    ' deleted.
                    Setthecurrentpagefortask(Row2, ObjMilestones)
                    ' A line with no symbols skips the delete loop.
                    Numberofsymbols = SmartStringToInt(.getnumberofsymbolsinline(Row2), 0)
                    If Numberofsymbols >= 1 Then
                        ' Deleting from the highest index down keeps every index still to be
                        ' deleted in range. With 3 symbols the order is 3, 2, 1; if deletion
                        ' closes the gap, deleting upward from 1 would leave index 3 past the end
                        ' by the third call.
                        For d = Numberofsymbols To 1 Step -1
                            .deletesymbol(Row2, d)
                        Next
                    End If
                Next Row2
                ' The chart is refreshed once after clearing, before the scan starts.
                .refresh()
            Catch ex As Exception
                Logerrormessage("E1", "PutOutTasksCodedSymbolsAndBars2")
            End Try

            Try
                maxrow = SmartStringToInt(.getnumberoflines(), 10)
                ' Keeps CompareCodeLength within 3 to 20 and resets anything else to 5: 2 or 21
                ' become 5, while 3 and 20 are kept.
                If CompareCodeLength < 3 Or CompareCodeLength > 20 Then CompareCodeLength = 5
                '===========================================================================================================================================
                ' Find How far back we should go to insert labels rather than the default which is just before today
                '===========================================================================================================================================
                .setcurrentpage(1)
                LastAutoSymbol = 0
                ScanTotal = CodedStatusCountOf(tasks)
                ScanCount = 0
                CodedStatusBegin(ScanTotal)
                ' The first pass places nothing. It only finds the deepest chart row among the
                ' tasks that pass the selection, active and outline-level filters.
                For Each CurrentT In tasks
                    If CurrentT IsNot Nothing Then
                        msg = "tsk unique ID" & CurrentT.UniqueID
                        ScanCount = ScanCount + 1
                        ' Progress is reported per task, so the status display advances through
                        ' this pass and again through the placement pass.
                        CodedStatusUpdate(ScanCount, ScanTotal, "Scanning Project File, task: ", ObjMilestones)
                        ' The code index is looked up before the filters, so it is fetched even
                        ' for tasks that are then skipped.
                        taskindex = GetCodeIndexforTask(CurrentT, ObjProject, ObjMilestones)
                        ' The selection filter applies only when SelectionFlag holds more than
                        ' three characters; with a shorter or empty flag, every task passes this
                        ' test.
                        If Len(SelectionFlag) > 3 And Not TaskSelectFlag(CurrentT) Then Continue For
                        If CurrentT.Active = False Then Continue For
                        ' This pass calls OutlineLevelExcludes with False and the placement pass
                        ' calls it with True, so the two passes need not exclude the same tasks.
                        If OutlineLevelExcludes(CurrentT, False) = True Then Continue For
                        ' The scan reads codedmilestonesrow, while placement uses
                        ' SectionMilestonesRow. The running maximum works like this: rows 4, 9 and
                        ' 2 leave LastAutoSymbol at 9.
                        thetaskrow = codedmilestonesrow(taskindex)
                        If thetaskrow > LastAutoSymbol Then LastAutoSymbol = thetaskrow
                    End If
                Next CurrentT
            Catch ex As Exception
                ' An exception stops the scan at the failing task. The log carries that task's
                ' unique ID from msg, and LastAutoSymbol keeps the maximum found up to that point.
                Logerrormessage("E2", "PutOutTasksCodedSymbolsAndBars2 " & msg)
            End Try

            ' When no row was found (0), the whole placement pass is skipped, but the date range,
            ' baseline and refresh steps after it still run.
            If LastAutoSymbol >= 1 Then
                ' Writes "x" into column 15 of the deepest row found by the scan.
                .putcell(LastAutoSymbol, 15, "x")
                ' statusdate is not used as a date. It is passed below as the field argument to
                ' GetTaskValue to fetch the text that all five tag strings are cut from.
                statusdate = FixedUpText(projectrefreshvariable)
                msg = " Possible coding errors found on these tasks: "
                ' The progress count restarts for the placement pass over the same collection.
                TaskTotal = CodedStatusCountOf(tasks)
                TaskCount = 0
                CodedStatusBegin(TaskTotal)
                For Each CurrentT In tasks
                    If CurrentT IsNot Nothing Then
                        msg = "tsk unique ID" & CurrentT.UniqueID
                        TaskCount = TaskCount + 1
                        CodedStatusUpdate(TaskCount, TaskTotal, "Task: ", ObjMilestones)
                        Try
                            ' Pressing escape leaves the Sub at once, so the date-range, baseline,
                            ' refresh and KeepScheduleOpen steps at the end do not run.
                            If Checkforescapekey(ObjProject, ObjMilestones) = True Then Exit Sub

                            ' The code index is looked up again in this pass rather than reused
                            ' from the scan.
                            taskindex = GetCodeIndexforTask(CurrentT, ObjProject, ObjMilestones)
                            ' A code index of 0 gets no symbols; neither does a placement row
                            ' below 1.
                            If taskindex = 0 Then Continue For
                            thetaskrow = SectionMilestonesRow(taskindex)
                            If thetaskrow < 1 Then Continue For
                            symbologytext = Sectionsymbology(taskindex)
                            TaskTitle = Sectiontitles(taskindex)
                            symbolindex = Symbologyindex(symbologytext)
                            ' thesymbolrow is the toolbox row. It sets the vertical positions RowT
                            ' and RowB and is the row number passed to AddSymbol; baseline layouts
                            ' use the row below it, thesymbolrow + 1.
                            thesymbolrow = SectionMilestonestoolboxRow(taskindex)

                            If Len(SelectionFlag) > 3 And Not TaskSelectFlag(CurrentT) Then
                                Continue For
                            End If
                            If CurrentT Is Nothing Then Continue For
                            If CurrentT.Active = False Then Continue For
                            If OutlineLevelExcludes(CurrentT, True) Then Continue For
                            If Len(CurrentT.Name) < 1 Then Continue For
                        Catch ex As Exception
                            ' A failure in the lookups or filters logs E3 with the task's ID and
                            ' moves to the next task without placing anything.
                            Logerrormessage("E3", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                            Continue For
                        End Try

                        ' All time parts are reset for every task, so values from the previous
                        ' task never carry over. When IgnoreTimes is not 0 they stay at 0 hours
                        ' and 0 minutes for every AddSymbol.
                        Late = 0
                        Early = 0
                        ActualStEarly = 0
                        BLSEarly = 0
                        BLSEarlyF = 0
                        LateMin = 0
                        EarlyMin = 0
                        ActualStLateMin = 0
                        BLSLateMin = 0
                        BLSLateMinF = 0
                        ' this next is for Milesview
                        Try
                            ' Early and EarlyMin take the hour and minute of Finish, and Late and
                            ' LateMin those of Start; a finish at 17:30 gives Early 17 and
                            ' EarlyMin 30. Baseline and actual times are read only when
                            ' SmarterIsDate accepts the field, so an unset baseline leaves them at
                            ' 0.
                            If IgnoreTimes = 0 Then
                                Early = Hour(CurrentT.Finish)
                                EarlyMin = Minute(CurrentT.Finish)
                                Late = Hour(CurrentT.Start)
                                LateMin = Minute(CurrentT.Start)
                                If SmarterIsDate(CurrentT.BaselineStart) = True Then
                                    BLSEarly = Hour(CurrentT.BaselineStart)
                                    BLSLateMin = Minute(CurrentT.BaselineStart)
                                End If
                                If SmarterIsDate(CurrentT.ActualStart) = True Then
                                    ActualStEarly = Hour(CurrentT.ActualStart)
                                    ActualStLateMin = Minute(CurrentT.ActualStart)
                                End If
                                If SmarterIsDate(CurrentT.BaselineStart) = True Then
                                    BLSEarly = Hour(CurrentT.BaselineStart)
                                    BLSLateMin = Minute(CurrentT.BaselineStart)
                                End If
                                If SmarterIsDate(CurrentT.BaselineFinish) = True Then
                                    BLSEarlyF = Hour(CurrentT.BaselineFinish)
                                    BLSLateMinF = Minute(CurrentT.BaselineFinish)
                                End If
                            End If
                        Catch ex As Exception
                            ' On failure, the times read so far are kept and the rest stay 0; the
                            ' task still gets symbols.
                            Logerrormessage("E1a", "PutOutTasksCodedSymbolsAndBars2")
                        End Try
                        ' tx is the label text, taken from the field named by
                        ' FinishSymbolTextLine1. It goes to the first symbol each layout adds and
                        ' to later start and baseline-start symbols, while a finish symbol added
                        ' after another symbol gets an empty label.
                        tx = GetTaskValue(CurrentT, FinishSymbolTextLine1, ObjProject, ObjMilestones)

                        FinishTagstring = ""
                        ' The registry setting is read again for every task. An empty value, or
                        ' one that FixedUpText turns into "none", leaves FinishTagstring empty, so
                        ' no note is attached to finish symbols.
                        FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "none")
                        If Len(Trim(FinishSymbolNoteField & "")) > 0 Then
                            If FixedUpText(FinishSymbolNoteField & "") <> "none" Then
                                FinishTagstring = Trim(Getformattedsymbolornotetext(CurrentT, FinishSymbolNoteField, ObjProject, ObjMilestones) & "")
                            End If
                        End If

                        If thetaskrow >= 1 Then

                            ' The count taken before adding is the base for addressing new
                            ' symbols: the first one appended is Numberofsymbols + 1, the next +
                            ' 2, and so on. With 4 existing symbols, a layout adding a start and
                            ' then a finish refers to them as 5 and 6.
                            Numberofsymbols = SmartStringToInt(.getnumberofsymbolsinline(thetaskrow), 0)

                            ' A row already holding more than 498 symbols gets nothing new for
                            ' this task, and it is not sorted or refreshed either.
                            If Numberofsymbols <= 498 Then
                                thetext = GetTaskValue(CurrentT, statusdate, ObjProject, ObjMilestones)
                                ' Each tag string is cut from the same fetched text with a
                                ' different key. The finish tag also receives
                                ' FinishSymbolTextLine1, and the baseline and status tags pass
                                ' "none" in the remaining slots.
                                Fstring = GetSymbolTagString(thetext, "finish", FinishSymbolTextLine1, "", "", "")
                                Sstring = GetSymbolTagString(thetext, "start", "", "", "", "")
                                BLFstring = GetSymbolTagString(thetext, "baselinefinish", "none", "none", "none", "none")
                                BLSstring = GetSymbolTagString(thetext, "baselinestart", "none", "none", "none", "none")

                                ' tagstring, keyed by the status field name, labels the status
                                ' symbol in layouts 9 and 12.
                                tagstring = GetSymbolTagString(thetext, codedsymbolsandbarsStatusField, "none", "none", "none", "none")

                                ' The page for the task row is selected before any symbol is added
                                ' to it.
                                Setthecurrentpagefortask(thetaskrow, ObjMilestones)
                                ' Each toolbox row covers two vertical positions: toolbox row 3
                                ' gives RowT 5 and RowB 6. Anything above toolbox row 32 is pinned
                                ' to 63 and 64, so toolbox row 40, which would give 79 and 80,
                                ' also lands on 63 and 64; baseline layouts then add 2 to these
                                ' values, reaching 65 and 66.
                                RowT = thesymbolrow * 2 - 1
                                RowB = thesymbolrow * 2
                                If RowT > 63 Then
                                    RowT = 63 : RowB = 64
                                End If
                                ' statustime stays a single space unless the status field is a
                                ' date field, in which case it holds that field's value for the
                                ' task. Layouts 9 and 12 check it with SmarterIsDate before
                                ' treating it as a date.
                                statustime = " "
                                If Isstatusdatefield(codedsymbolsandbarsStatusField) = True Then

                                    statustime = GetTaskValue(CurrentT, codedsymbolsandbarsStatusField, ObjProject, ObjMilestones)

                                Else
                                    percentofcomplete = Getpercentcompletevalue(codedsymbolsandbarsStatusField, CurrentT, ObjProject, ObjMilestones)
                                End If

                                ' This block alone decides percentofcomplete, because it runs
                                ' after the one above. With a date status field the percent comes
                                ' from "%complete"; otherwise it comes from the status field
                                ' itself.
                                If Isstatusdatefield(codedsymbolsandbarsStatusField) = False Then
                                    percentofcomplete = Getpercentcompletevalue(codedsymbolsandbarsStatusField, CurrentT, ObjProject, ObjMilestones)
                                Else
                                    percentofcomplete = Getpercentcompletevalue("%complete", CurrentT, ObjProject, ObjMilestones)
                                End If

                                ' Any layout number outside 1 to 12 falls back to layout 1.
                                If symbolindex < 1 Or symbolindex > 12 Then symbolindex = 1
                                ' Each layout appends its symbols in a fixed order and then
                                ' addresses them as Numberofsymbols plus that order. In the
                                ' AddSymbol calls, the fifth argument is 0 on a lone or closing
                                ' symbol; on an opening symbol it names the index the following
                                ' symbol will receive. Finish and status symbols pass 1 in the
                                ' sixth and eighth arguments, where start symbols pass 0.
                                Select Case symbolindex
                                    Case 1
                                        Try
                                            ' Layout 1 places a single finish symbol on the lower
                                            ' position RowB, then the optional note, then the
                                            ' finish percent on index Numberofsymbols + 1.
                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowB, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, tx, "", "", Fstring)
                                            If Len(FinishTagstring) > 0 Then
                                                AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                            End If
                                            CSB2FinishPercent(ObjMilestones, thetaskrow, Numberofsymbols + 1, percentofcomplete)
                                        Catch ex As Exception
                                            ' A failed placement logs its own code and moves to
                                            ' the next task, so this row is not sorted or
                                            ' refreshed for the task.
                                            Logerrormessage("E3", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                                            Continue For
                                        End Try
                                    Case 2
                                        Try

                                            ' Layout 2 places a single start symbol on the upper
                                            ' position RowT, with the start percent on index + 1.
                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowT, thesymbolrow, 0, 0, 0, 0, Late, LateMin, tx, "", "", Sstring)
                                            CSB2StartPercent(ObjMilestones, thetaskrow, Numberofsymbols + 1, percentofcomplete)
                                        Catch ex As Exception
                                            Logerrormessage("E4", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                                            Continue For
                                        End Try

                                    Case 3
                                        Try
                                            ' Layout 3 places the finish first (index + 1) and
                                            ' then the start (index + 2), both unlinked and both
                                            ' labelled with tx. The note call directly follows the
                                            ' finish symbol it belongs to.
                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowB, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, tx, "", "", Fstring)
                                            If Len(FinishTagstring) > 0 Then
                                                AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                            End If
                                            CSB2FinishPercent(ObjMilestones, thetaskrow, Numberofsymbols + 1, percentofcomplete)
                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowT, thesymbolrow, 0, 0, 0, 0, Late, LateMin, tx, "", "", Sstring)
                                            CSB2StartPercent(ObjMilestones, thetaskrow, Numberofsymbols + 2, percentofcomplete)

                                        Catch ex As Exception
                                            Logerrormessage("E5", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                                            Continue For
                                        End Try

                                    Case 4
                                        Try
                                            ' Layout 4 places a start (+1) and a finish (+2) on
                                            ' the toolbox row. When a baseline start date exists,
                                            ' it adds a baseline start (+3) and a baseline finish
                                            ' (+4) one toolbox row lower, at RowT + 2 and RowB +
                                            ' 2, both with Percent1Override 100. Only
                                            ' BaselineStart is tested, so the baseline finish is
                                            ' placed whenever that test passes.
                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowT, thesymbolrow, 0, 0, 0, 0, Late, LateMin, tx, "", "", Sstring)
                                            CSB2StartPercent(ObjMilestones, thetaskrow, Numberofsymbols + 1, percentofcomplete)
                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowB, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, "", "", "", Fstring)
                                            If Len(FinishTagstring) > 0 Then
                                                AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                            End If
                                            CSB2FinishPercent(ObjMilestones, thetaskrow, Numberofsymbols + 2, percentofcomplete)
                                            If SmarterIsDate(CurrentT.BaselineStart) = True Then
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineStart), RowT + 2, thesymbolrow + 1, 0, 0, 0, 0, BLSEarly, BLSLateMin, tx, "", "", BLSstring)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 3, "Percent1Override", 100)

                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineFinish), RowB + 2, thesymbolrow + 1, 0, 1, 0, 1, BLSEarlyF, BLSLateMinF, "", "", "", BLFstring)

                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 4, "Percent1Override", 100)

                                            End If

                                        Catch ex As Exception
                                            Logerrormessage("E6", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                                            Continue For
                                        End Try
                                    Case 5
                                        Try
                                            ' Layout 5's start (+1) names +2 as its following
                                            ' symbol, which is the finish added next. Both
                                            ' percents are applied after both symbols exist.
                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, Late, LateMin, tx, "", "", Sstring)
                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowB, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, "", "", "", Fstring)
                                            If Len(FinishTagstring) > 0 Then
                                                AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                            End If
                                            CSB2StartPercent(ObjMilestones, thetaskrow, Numberofsymbols + 1, percentofcomplete)
                                            CSB2FinishPercent(ObjMilestones, thetaskrow, Numberofsymbols + 2, percentofcomplete)
                                        Catch ex As Exception
                                            Logerrormessage("E7", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                                            Continue For
                                        End Try
                                    Case 6
                                        Try
                                            ' Layout 6 places only the baseline pair, on the main
                                            ' toolbox row, both forced to 100. Without a baseline
                                            ' start date the task gets no new symbols, but its row
                                            ' is still sorted and refreshed.
                                            If SmarterIsDate(CurrentT.BaselineStart) = True Then

                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineStart), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, BLSEarly, BLSLateMin, tx, "", "", BLSstring)
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineFinish), RowB, thesymbolrow, 0, 1, 0, 1, BLSEarlyF, BLSLateMinF, "", "", "", BLFstring)

                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 1, "Percent1Override", 100)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 2, "Percent1Override", 100)

                                            End If

                                        Catch ex As Exception
                                            Logerrormessage("E8", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                                            Continue For
                                        End Try
                                    Case 7
                                        Try
                                            If SmarterIsDate(CurrentT.BaselineStart) = True Then

                                                ' Layout 7 puts the current finish on the upper
                                                ' position RowT, linked to the baseline finish on
                                                ' RowB, so both sit on one toolbox row. The whole
                                                ' layout depends on BaselineStart even though it
                                                ' draws no baseline start.
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, Early, EarlyMin, tx, "", "", Fstring)
                                                If Len(FinishTagstring) > 0 Then
                                                    AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                                End If
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineFinish), RowB, thesymbolrow, 0, 1, 0, 1, BLSEarlyF, BLSLateMinF, "", "", "", BLFstring)
                                                CSB2FinishPercent(ObjMilestones, thetaskrow, Numberofsymbols + 1, percentofcomplete)

                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 2, "Percent1Override", 100)

                                            End If
                                        Catch ex As Exception
                                            Logerrormessage("E9", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                                            Continue For
                                        End Try
                                    Case 8
                                        Try
                                            ' Layout 8 places a linked start and finish as in
                                            ' layout 5, then a linked baseline pair (+3 naming +4)
                                            ' one toolbox row lower.
                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, Late, LateMin, tx, "", "", Sstring)
                                            CSB2StartPercent(ObjMilestones, thetaskrow, Numberofsymbols + 1, percentofcomplete)

                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowB, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, "", "", "", Fstring)
                                            CSB2FinishPercent(ObjMilestones, thetaskrow, Numberofsymbols + 2, percentofcomplete)
                                            If Len(FinishTagstring) > 0 Then
                                                AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                            End If
                                            If SmarterIsDate(CurrentT.BaselineStart) = True Then
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineStart), RowT + 2, thesymbolrow + 1, Numberofsymbols + 4, 0, 0, 0, BLSEarly, BLSLateMin, tx, "", "", BLSstring)

                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineFinish), RowB + 2, thesymbolrow + 1, 0, 1, 0, 1, BLSEarlyF, BLSLateMinF, "", "", "", BLFstring)

                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 3, "Percent1Override", 100)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 4, "Percent1Override", 100)

                                            End If
                                        Catch ex As Exception
                                            Logerrormessage("E10", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                                            Continue For
                                        End Try
                                    Case 9
                                        Try
                                            ' Layout 9 with a date status field works like this
                                            ' when both the actual start and the status time are
                                            ' dates. The actual start (+1, forced to 100) links to
                                            ' a status symbol (+2, forced to 0), which links to
                                            ' the finish (+3).
                                            If Isstatusdatefield(codedsymbolsandbarsStatusField) = True Then
                                                If SmarterIsDate(CurrentT.ActualStart) = True And SmarterIsDate(statustime) = True Then
                                                    .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.ActualStart), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, ActualStEarly, ActualStLateMin, tx, "", "", Sstring)
                                                    .setsymbolproperty(thetaskrow, Numberofsymbols + 1, "Percent1Override", 100)

                                                    ' DateDiff counts calendar days from the formatted
                                                    ' actual start to the formatted status time. A count
                                                    ' of 3 puts the status symbol at the status date on
                                                    ' RowB; 0 or less puts it back at the actual start
                                                    ' on RowT.
                                                    If CInt(DateDiff("d", FormatTheDateString(ObjMilestones, CurrentT.ActualStart), FormatTheDateString(ObjMilestones, statustime))) > 0 Then

                                                        .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, statustime), RowB, thesymbolrow, Numberofsymbols + 3, 1, 0, 1, 0, 0, "", "", "", tagstring)
                                                        .setsymbolproperty(thetaskrow, Numberofsymbols + 2, "Percent1Override", 0)

                                                    Else
                                                        .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.ActualStart), RowT, thesymbolrow, Numberofsymbols + 3, 1, 0, 1, ActualStEarly, ActualStLateMin, "", "", "", tagstring)
                                                        .setsymbolproperty(thetaskrow, Numberofsymbols + 2, "Percent1Override", 0)
                                                    End If

                                                    ' In layouts 9 and 12 the finish is placed on RowT,
                                                    ' the same upper position as the start.
                                                    .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowT, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, "", "", "", Fstring)
                                                    If Len(FinishTagstring) > 0 Then
                                                        AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                                    End If

                                                Else
                                                    ' Without an actual start or a status date, the
                                                    ' planned start opens the chain. The status symbol
                                                    ' falls back to the start date when the status time
                                                    ' is not a date.
                                                    .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, Late, LateMin, tx, "", "", Sstring)
                                                    .setsymbolproperty(thetaskrow, Numberofsymbols + 1, "Percent1Override", 100)

                                                    If SmarterIsDate(statustime) = True Then
                                                        .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, statustime), RowB, thesymbolrow, Numberofsymbols + 3, 1, 0, 1, 0, 0, "", "", "", tagstring)
                                                    Else
                                                        .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowB, thesymbolrow, Numberofsymbols + 3, 1, 0, 1, Late, LateMin, "", "", "", tagstring)
                                                    End If
                                                    .setsymbolproperty(thetaskrow, Numberofsymbols + 2, "Percent1Override", 0)

                                                    .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowT, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, "", "", "", Fstring)
                                                    If Len(FinishTagstring) > 0 Then
                                                        AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                                    End If
                                                End If
                                            Else
                                                ' Layout 9 without a date status field places a
                                                ' start linked to the finish. The percent is applied
                                                ' to the start only when it lies between 0 and 100
                                                ' inclusive; any other value leaves the property
                                                ' untouched.
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, Late, LateMin, tx, "", "", Sstring)

                                                If percentofcomplete >= 0 And percentofcomplete <= 100 Then
                                                    .setsymbolproperty(thetaskrow, Numberofsymbols + 1, "Percent1Override", percentofcomplete)
                                                End If
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowT, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, "", "", "", Fstring)
                                                If Len(FinishTagstring) > 0 Then
                                                    AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                                End If
                                            End If

                                        Catch ex As Exception
                                            Logerrormessage("E11", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                                            Continue For
                                        End Try
                                    Case 10
                                        Try

                                            ' Layout 10 works like layout 8, except the baseline
                                            ' pair is placed unlinked and then tied to the current
                                            ' symbols through HorizontalConnection. The baseline
                                            ' start (+3) connects to the start (+1) and the
                                            ' baseline finish (+4) connects to the finish (+2),
                                            ' each also given HorizontalConnectorType with
                                            ' thesymbolrow + 1 and 2.
                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, Late, LateMin, tx, "", "", Sstring)
                                            CSB2StartPercent(ObjMilestones, thetaskrow, Numberofsymbols + 1, percentofcomplete)
                                            .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowB, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, "", "", "", Fstring)

                                            If Len(FinishTagstring) > 0 Then
                                                AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                            End If
                                            CSB2FinishPercent(ObjMilestones, thetaskrow, Numberofsymbols + 2, percentofcomplete)

                                            If SmarterIsDate(CurrentT.BaselineStart) = True Then
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineStart), RowT + 2, thesymbolrow + 1, 0, 0, 0, 0, BLSEarly, BLSLateMin, tx, "", "", BLSstring)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 3, "Percent1Override", 100)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 3, "HorizontalConnection", Numberofsymbols + 1, 2)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 3, "HorizontalConnectorType", thesymbolrow + 1, 2)

                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineFinish), RowB + 2, thesymbolrow + 1, 0, 1, 0, 1, BLSEarlyF, BLSLateMinF, "", "", "", BLFstring)

                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 4, "Percent1Override", 100)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 4, "HorizontalConnection", Numberofsymbols + 2, 2)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 4, "HorizontalConnectorType", thesymbolrow + 1, 2)

                                            End If
                                        Catch ex As Exception
                                            Logerrormessage("E11.5", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                                            Continue For
                                        End Try

                                    Case 11
                                        Try
                                            If SmarterIsDate(CurrentT.BaselineStart) = True Then

                                                ' Layout 11 reverses layout 10. The baseline pair
                                                ' takes the main toolbox row (+1 and +2, both 100),
                                                ' and the current start (+3) and finish (+4) go one
                                                ' row lower, each horizontally connected back to its
                                                ' baseline counterpart. Nothing is placed without a
                                                ' baseline start date.
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineStart), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, BLSEarly, BLSLateMin, tx, "", "", BLSstring)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 1, "Percent1Override", 100)
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineFinish), RowB, thesymbolrow, 0, 1, 0, 1, BLSEarlyF, BLSLateMinF, "", "", "", BLFstring)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 2, "Percent1Override", 100)
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowT + 2, thesymbolrow + 1, 0, 0, 0, 0, Late, LateMin, tx, "", "", Sstring)

                                                ' The start percent is applied to +3 before its
                                                ' horizontal connection is set.
                                                CSB2StartPercent(ObjMilestones, thetaskrow, Numberofsymbols + 3, percentofcomplete)

                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 3, "HorizontalConnection", Numberofsymbols + 1, 2)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 3, "HorizontalConnectorType", thesymbolrow + 1, 2)

                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowB + 2, thesymbolrow + 1, 0, 1, 0, 1, Early, EarlyMin, "", "", "", Fstring)
                                                If Len(FinishTagstring) > 0 Then
                                                    AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                                End If
                                                CSB2FinishPercent(ObjMilestones, thetaskrow, Numberofsymbols + 4, percentofcomplete)

                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 4, "HorizontalConnection", Numberofsymbols + 2, 2)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 4, "HorizontalConnectorType", thesymbolrow + 1, 2)

                                            End If
                                        Catch ex As Exception
                                            Logerrormessage("E12", "PutOutTasksCodedSymbolsAndBars2 " & msg)
                                            Continue For
                                        End Try


                                    Case 12
                                        Try
                                            ' Layout 12 repeats layout 9 symbol for symbol and
                                            ' then adds a baseline pair one toolbox row lower.
                                            If Isstatusdatefield(codedsymbolsandbarsStatusField) = True Then
                                                If SmarterIsDate(CurrentT.ActualStart) = True And SmarterIsDate(statustime) = True Then
                                                    .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.ActualStart), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, ActualStEarly, ActualStLateMin, tx, "", "", Sstring)
                                                    .setsymbolproperty(thetaskrow, Numberofsymbols + 1, "Percent1Override", 100)

                                                    If CInt(DateDiff("d", FormatTheDateString(ObjMilestones, CurrentT.ActualStart), FormatTheDateString(ObjMilestones, statustime))) > 0 Then

                                                        .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, statustime), RowB, thesymbolrow, Numberofsymbols + 3, 1, 0, 1, 0, 0, "", "", "", tagstring)
                                                        .setsymbolproperty(thetaskrow, Numberofsymbols + 2, "Percent1Override", 0)

                                                    Else
                                                        .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.ActualStart), RowT, thesymbolrow, Numberofsymbols + 3, 1, 0, 1, ActualStEarly, ActualStLateMin, "", "", "", tagstring)
                                                        .setsymbolproperty(thetaskrow, Numberofsymbols + 2, "Percent1Override", 0)
                                                    End If

                                                    .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowT, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, "", "", "", Fstring)
                                                    If Len(FinishTagstring) > 0 Then
                                                        AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                                    End If


                                                Else
                                                    .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, Late, LateMin, tx, "", "", Sstring)
                                                    .setsymbolproperty(thetaskrow, Numberofsymbols + 1, "Percent1Override", 100)

                                                    If SmarterIsDate(statustime) = True Then
                                                        .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, statustime), RowB, thesymbolrow, Numberofsymbols + 3, 1, 0, 1, 0, 0, "", "", "", tagstring)
                                                    Else
                                                        .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowB, thesymbolrow, Numberofsymbols + 3, 1, 0, 1, Late, LateMin, "", "", "", tagstring)
                                                    End If
                                                    .setsymbolproperty(thetaskrow, Numberofsymbols + 2, "Percent1Override", 0)

                                                    .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowT, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, "", "", "", Fstring)

                                                    If Len(FinishTagstring) > 0 Then
                                                        AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                                    End If
                                                End If
                                            Else
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Start), RowT, thesymbolrow, Numberofsymbols + 2, 0, 0, 0, Late, LateMin, tx, "", "", Sstring)

                                                ' Besides the 0 to 100 range check, the percent is
                                                ' applied only when the status field is not "none"
                                                ' in any letter case.
                                                If LCase(codedsymbolsandbarsStatusField) <> "none" AndAlso (percentofcomplete >= 0 And percentofcomplete <= 100) Then
                                                    .setsymbolproperty(thetaskrow, Numberofsymbols + 1, "Percent1Override", percentofcomplete)
                                                End If
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.Finish), RowT, thesymbolrow, 0, 1, 0, 1, Early, EarlyMin, "", "", "", Fstring)
                                                If Len(FinishTagstring) > 0 Then
                                                    AddNoteToLastSymbolOnRow(ObjMilestones, thetaskrow, FinishTagstring)
                                                End If
                                            End If

                                            ' The baseline pair follows the two or three status-based
                                            ' symbols, at +3 and +4 or at +4 and +5.
                                            Dim baselineoffset As Integer = 0
                                            ' With 4 existing symbols and a date status field, the
                                            ' status-based symbols are 5, 6 and 7 and the baseline
                                            ' pair is 8 and 9. Without a date status field they
                                            ' are 5 and 6, with the baseline at 7 and 8.
                                            If Isstatusdatefield(codedsymbolsandbarsStatusField) = True Then baselineoffset = 1
                                            If SmarterIsDate(CurrentT.BaselineStart) = True Then


                                                ' The baseline start names 4 + baselineoffset, which
                                                ' is exactly the index the baseline finish receives
                                                ' next.
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineStart), RowT + 2, thesymbolrow + 1, Numberofsymbols + 4 + baselineoffset, 0, 0, 0, BLSEarly, BLSLateMin, tx, "", "", BLSstring)
                                                .AddSymbol(thetaskrow, FormatTheDateString(ObjMilestones, CurrentT.BaselineFinish), RowB + 2, thesymbolrow + 1, 0, 1, 0, 1, BLSEarlyF, BLSLateMinF, "", "", "", BLFstring)

                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 3 + baselineoffset, "Percent1Override", 100)
                                                .setsymbolproperty(thetaskrow, Numberofsymbols + 4 + baselineoffset, "Percent1Override", 100)

                                            End If
                                        Catch ex As Exception
                                            ' Unlike the other layouts, this handler does not skip
                                            ' to the next task, so the row is still sorted and
                                            ' refreshed after a failure.
                                            Logerrormessage("E13", "PutOutTasksCodedSymbolsAndBars2 " & msg)

                                        End Try
                                End Select

                                ' Sorting runs only after every index-based property and percent
                                ' call for the task, since those calls address the new symbols by
                                ' their append positions.
                                .sortsymbols(thetaskrow)
                                ' Each placed task's row is refreshed here, and the whole chart is
                                ' refreshed once more after the loop.
                                .refreshtask(thetaskrow)
                            End If
                        End If
                    End If

                Next CurrentT

            End If

            ' This step runs whether or not any symbols were placed, but only when
            ' IusingCustomCodedTemplate is 0.
            If IusingCustomCodedTemplate = 0 Then 'Do not sort with custom codes or they run together
                Call SetTheStartAndEndDatesAfterMakingSchedule(ObjProject, ObjMilestones)
            End If

            ' hidebaseline is set to 0 after every completed run, whichever layouts were used.
            .setmiscproperty("hidebaseline", 0)
            .refresh()
            ' KeepScheduleOpen is the last call; it is not reached when the escape check leaves
            ' the Sub early.
            .KeepScheduleOpen()
        End With

    End Sub
End Module
