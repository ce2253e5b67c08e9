' Imports Microsoft Project tasks into the milestone chart object as chart rows, in two passes
' over the same task collection. The first pass applies the row filters (critical path, selection
' flag, active state, outline level) to count the qualifying tasks and size the shared per-task
' arrays. The second pass applies the same filters again, resolves each task's subproject file
' name and writes its symbols, column values and page. After that come dependency lines, removal
' of trailing empty lines, a symbol sort, the current date and an optional creation report.
Imports Microsoft.Office.Interop
Partial Public Module MPCTasks
    ''' <summary>
    ''' ObjMilestones is late-bound, so every property name passed to it is a string that is checked
    ''' only at run time. Most chart calls after the scan sit in Try blocks that log an error code
    ''' from E1 to E7 and carry on.
    ''' </summary>
    Public Sub PutOutTasks(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        ' Add milestone rows to sheet

        Dim SingleMSTask As MSProject.Task
        Dim taskcount, taskstofollow As Integer
        Dim objTasks As MSProject.Tasks
        Dim i, X As Integer
        Dim msg As String

        ' Prior to adding any tasks, see if we need to shade any critical path row.

        SetUpCriticalPath()
        ' Clears the cached critical-row marker between the critical-path setup and the toolbox
        ' row setup, so no value from an earlier import carries over.
        mRowIsCritical = Nothing
        SetUpCriticalToolboxRow(ObjMilestones)

        ' Also, in case gantt has been done, Reset code to allow full repopulation
        MPCCodedSummary.ResetSuccessorOverflow() ' for dependency lists in gantt charts
        MPCCodedSummary.mRagUnmatchedStatus = 0 ' use of .versus. syntax in red.amber.green processing

        ' Trims the shared per-task arrays to upper bound 1 so that slot 1 can be seeded with the
        ' project path before the task count is known. They are resized to currenttask + 1 after
        ' the scan.
        ReDim Preserve fullpath(1)
        ReDim Preserve fullpathonly(1)
        ReDim Preserve fullpathindex(1)
        ReDim Preserve plannedfinishsymbolindex(1)

        ' FNname and errortext both appear in the E4a log message, so they tell where a
        ' single-task write failed.
        FNname = "PutOutTasks"
        Logthis("1", "PutOutTasks", ObjMilestones)
        ' The basicgantt4 template keeps its toolbox symbol settings as they are; every other
        ' template gets the date and text layout below.
        If ptemplatename <> "basicgantt4" Then
            ' Applies the same date position, opaque date background and text position to each of
            ' the 32 toolbox symbols before the per-template changes.
            For i = 1 To 32
                ObjMilestones.settoolboxsymbolproperty(i, "Dateposition", 13)
                ObjMilestones.settoolboxsymbolproperty(i, "dateback", "opaque")
                ObjMilestones.settoolboxsymbolproperty(i, "textposition", 4)
            Next
            ' Symbol 32 is the only one whose type is changed here.
            ObjMilestones.settoolboxsymbolproperty(32, "type", 27)

            ' The even symbols 2 to 20 get text position 7, which overrides the value set in the
            ' loop above.
            ObjMilestones.settoolboxsymbolproperty(2, "textposition", 7)
            ObjMilestones.settoolboxsymbolproperty(4, "textposition", 7)
            ObjMilestones.settoolboxsymbolproperty(6, "textposition", 7)
            ObjMilestones.settoolboxsymbolproperty(8, "textposition", 7)
            ObjMilestones.settoolboxsymbolproperty(10, "textposition", 7)
            ObjMilestones.settoolboxsymbolproperty(12, "textposition", 7)
            ObjMilestones.settoolboxsymbolproperty(14, "textposition", 7)
            ObjMilestones.settoolboxsymbolproperty(16, "textposition", 7)
            ObjMilestones.settoolboxsymbolproperty(18, "textposition", 7)
            ObjMilestones.settoolboxsymbolproperty(20, "textposition", 7)

            ' For roadmap templates, the first symbol of each critical colour row gets text
            ' position 10. Each call is wrapped on its own, so a failed symbol lookup leaves that
            ' symbol's earlier setting.
            If FixedUpText(ptemplatename) = "roadmap" Then
                Try
                    ObjMilestones.settoolboxsymbolproperty(StartSymbolForColorRow(mCriticalTaskColorRow), "textposition", 10)
                Catch ex As Exception

                End Try
                Try
                    ObjMilestones.settoolboxsymbolproperty(StartSymbolForColorRow(mCriticalColorRow), "textposition", 10)
                Catch ex As Exception

                End Try
            End If

            ' For basicgantt3, the odd symbols 1, 3, ..., 31 get text position 10, which is 16
            ' symbols in all.
            If FixedUpText(ptemplatename) = "basicgantt3" Then
                For i = 1 To 31 Step 2
                    Try
                        ObjMilestones.settoolboxsymbolproperty(i, "textposition", 10)
                    Catch ex As Exception

                    End Try
                Next
            End If

        End If
        ' Resets the page, file index and the left and right column character counters before any
        ' rows are written.
        errortext = "start"
        currentpage = 1
        fileindex = 1
        columncharsleft1 = 0
        columncharsleft2 = 0
        columncharsleft3 = 0
        columncharsleft4 = 0
        columncharsleft5 = 0
        columncharsright1 = 0
        columncharsright2 = 0
        columncharsright3 = 0
        columncharsright4 = 0
        columncharsright5 = 0
        ObjMilestones.setmiscproperty("Use4DigitYears", "1")
        ObjMilestones.refresh()
        earliestday = ProjectFinishDate
        latestday = ProjectStartDate
        ObjMilestones.settoolboxsymbolproperty(1, "usage", "normal")
        ObjMilestones.settoolboxsymbolproperty(2, "usage", "normal")
        ObjMilestones.settoolboxsymbolproperty(3, "usage", "normal")
        ObjMilestones.settoolboxsymbolproperty(4, "usage", "normal")
        ' The symbol and connector fills follow status only when the import is date sensitive.
        If isDateSensitive = 1 Then
            ObjMilestones.setsymbolfilltostatus("on")
            ObjMilestones.setconnectorfilltostatus("on")
        End If
        With ObjMilestones
            X = 0
            Dim summarybardisplay As Integer = SmartStringToInt(ObjMilestones.getsummarybardisplay(), 0)

            ' Lines per page comes from the registry with a default of 10. It is applied only when
            ' it lies from 1 to 299 and the main mode is not a custom template. For example, a
            ' stored 0 or 300 leaves the chart's own setting unchanged.
            LinesPerPage = Getregistrysettinginteger("linesperpage", "10")
            If LinesPerPage > 0 And LinesPerPage < 300 Then
                If WhichMain <> "customtemplate" Then
                    ObjMilestones.setlinesperpage(LinesPerPage)
                End If
            End If
            ' Seeds the first path slot with the master project's full name. Its index is 1.
            newPage = 1
            currentpage = 1
            fullpathindex(1) = 1
            fullpath(1) = ObjProject.FullName
            fullpathonly(1) = ObjProject.FullName
            ObjMilestones.ResetEscapeKey()

            ' currenttask counts the qualifying tasks in the scan. totaltasks counts the rows
            ' written in the second pass.
            currenttask = 0
            totaltasks = 0
            Try
                ' Summary bars are forced on when critical tasks are shown in red or when the
                ' showcriticalpath registry value is 1. The chart's summary bar display is then 0
                ' with bars and 2 without. A failure in this block leaves the chart settings
                ' unchanged.
                If icriticaltasksRed = 1 Then
                    GoTo BorderCheck
                End If
                If Getregistrysettinginteger("showcriticalpath", "0") = 1 Then
BorderCheck:
                    iAddProjectSummaryBars = 1
                End If
                If iAddProjectSummaryBars = 0 Then
                    ObjMilestones.SetSummaryBarDisplay(2)
                Else
                    ObjMilestones.SetSummaryBarDisplay(0)
                End If

                ObjMilestones.SetHideBaselineSummaryBar("off")

            Catch ex As Exception

            End Try
            ' Works on the module-level task collection, not on ObjProject.Tasks.
            objTasks = tasks

            currenttask = 0
            ' if the user cancelled by hitting an esc key, tasks will be nothing

            Try
                If objTasks Is Nothing Then
                    ObjMilestones.DisplayMessageBox("No tasks in current selection.  Current Flag: " & SelectionFlag)
                    'UPGRADE_NOTE: Object objTasks may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
                    CleanupAndEnd(ObjProject, ObjMilestones)
                End If
                ' Prepare to accumulate counts of dropped and "full" summary tasks
                MPCCodedSummary.mStdOutlineDropped = 0
                ' These counters feed the creation report. Tasks deeper than the outline limit are
                ' counted as dropped, and summary rows are counted even when they produce no bar.
                MPCCodedSummary.mStdSummaryRows = 0
                MPCCodedSummary.mStdOutlineLimit = useroutlinelevel
                ' This stopwatch times the counting pass only. It is stopped before the writing
                ' pass starts.
                mSwScan.Restart()

                ' A task that fails any filter is not counted. The same filters run again in the
                ' second pass so that the row count there matches the array size chosen here.
                For Each SingleMSTask In objTasks
                    If SingleMSTask IsNot Nothing Then
                        If CriticalPathChart() = True Then
                            If SingleMSTask.Critical = False Then
                                GoTo SkipThisTask
                            End If
                        End If
                        If Len(SelectionFlag) > 3 And Not TaskSelectFlag(SingleMSTask) Then
                            GoTo SkipThisTask
                        End If
                        If SingleMSTask.Active = False Then
                            GoTo SkipThisTask
                        End If

                        ' Keep track of trouble and summary-task counts.  Note we include
                        ' marked-as-summary rows even if they contribute no bars; any bar-
                        ' generating row in a suspect file is a strong, distinct possibility
                        ' of an incorrectly omitted milestone.
                        If SingleMSTask.OutlineLevel > useroutlinelevel Then
                            MPCCodedSummary.mStdOutlineDropped += 1
                            GoTo SkipThisTask ' subject to outline level over-ride
                        End If
                        Try
                            ' A task that lacks the Summary property is still counted as a row;
                            ' only the summary tally is skipped.
                            If SingleMSTask.Summary Then MPCCodedSummary.mStdSummaryRows += 1
                        Catch missingSummaryProp As Exception
                        End Try

                        currenttask += 1
                        If Checkforescapekey(ObjProject, ObjMilestones) = True Then
                            Exit Sub
                        End If
                        msg = "Scanning Tasks " & currenttask
                        Refreshstatusform(msg, ObjMilestones)
                        ' A count past 20000 shows a message and calls CleanupAndEnd.
                        If currenttask > 20000 Then
                            ObjMilestones.DisplayMessageBox("Microsoft Project File Exceeds 20000 Tasks")
                            CleanupAndEnd(ObjProject, ObjMilestones)
                        End If
SkipThisTask:
                    End If
                Next
            Catch scanError As Exception
                ' If the scan throws, currenttask is raised to at least the collection size, so
                ' the arrays are large enough for every task. For example, a failure after 40
                ' counted tasks in a 120-task collection gives 120.
                logerrormessage("E1", "PutOutTasks")
                Try
                    currenttask = Math.Max(currenttask, objTasks.Count)
                Catch
                End Try
                'UPGRADE_NOTE: Object objTasks may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
            End Try
            ' A selection with no qualifying tasks shows the same message as a missing collection
            ' and calls CleanupAndEnd.
            If currenttask < 1 Then
                ObjMilestones.DisplayMessageBox("No tasks in current selection.  Current Flag: " & SelectionFlag)
                'UPGRADE_NOTE: Object objTasks may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
                CleanupAndEnd(ObjProject, ObjMilestones)
            End If
            AllocTaskMemory(currenttask, ObjMilestones)
            ' With an upper bound of currenttask + 1, the indices 1 to currenttask are valid for
            ' every row the second pass can write.
            ReDim Preserve fullpath(currenttask + 1)
            ReDim Preserve fullpathonly(currenttask + 1)
            ReDim Preserve fullpathindex(currenttask + 1)
            ReDim Preserve UniqueID(currenttask + 1)
            ReDim Preserve plannedfinishsymbolindex(currenttask + 1)


            ' taskstofollow keeps the scan total for the "Task: n of: m" status text, because
            ' currenttask is reset to 0 and reused as the row counter.
            taskstofollow = currenttask
PCTExit:
            currenttask = 0
            Refreshstatusform("Allocating memory" & X, ObjMilestones)



            ' Defaults the subproject name to the master file. The resolution steps below replace
            ' it for each task.
            Currentsubprojectname = ObjProject.FullName
            ColumnSetupCacheReset()
            mSwScan.Stop()
            mSwSingle.Reset()
            mSwCols.Reset()
            mSwPage.Reset()
            mSwSort.Reset()
            mSwTasks.Restart()
            ' Bulk update mode is opened here and closed both on the escape exit and after the
            ' loop.
            BulkUpdateBegin(ObjMilestones)
            For Each SingleMSTask In objTasks
                If SingleMSTask IsNot Nothing Then
                    Try
                        If Checkforescapekey(ObjProject, ObjMilestones) = True Then
                            BulkUpdateEnd(ObjMilestones)
                            Exit Sub
                        End If
                        If CriticalPathChart() = True Then
                            If SingleMSTask.Critical = False Then
                                GoTo SkipThisMSTask
                            End If
                        End If
                        If SingleMSTask Is Nothing Then
                            GoTo AddBlankRow
                        End If
                        ' The filters run in the same order as the scan; a skipped task still
                        ' reaches the status update at SkipThisMSTask.
                        If SingleMSTask.OutlineLevel > useroutlinelevel Then GoTo SkipThisMSTask ' subject to user limits
                        If Len(SelectionFlag) > 3 And Not TaskSelectFlag(SingleMSTask) Then GoTo SkipThisMSTask
                        If SingleMSTask.Active = False Then GoTo SkipThisMSTask
                        ' totaltasks is the row index passed to the single-task, column and page
                        ' routines. currenttask is the row used for blank rows and for currentrow.
                        totaltasks = totaltasks + 1
                        currenttask = currenttask + 1
                        If SingleMSTask Is Nothing Then GoTo AddBlankRow
                        ' In a project with subprojects, the name is the task's project name plus
                        ' ".mpp". Otherwise ParentPath is taken from the parent, and the next
                        ' block joins it to the project name.
                        If SingleMSTask.Parent IsNot Nothing Then
                            If ObjProject.Subprojects.Count > 0 Then
                                Currentsubprojectname = SingleMSTask.Project & ".mpp"
                                GoTo GetSubprojectCompleted
                            End If
                            ParentPath = SingleMSTask.Parent.Path
                        End If
                    Catch ex As Exception
                        logerrormessage("E2", "PutOutTasks")
                        GoTo CheckSubproject
                    End Try
                    Try
                        ' For example, ParentPath "Plans" and project "Phase1" give
                        ' "Plans\Phase1.mpp". If the task has no parent, ParentPath keeps whatever
                        ' value it held before.
                        Currentsubprojectname = ParentPath & "\" & SingleMSTask.Project & ".mpp"
                        GoTo GetSubprojectCompleted
                    Catch ex As Exception
                        logerrormessage("E3", "PutOutTasks")
                    End Try
CheckSubproject:
                    If SingleMSTask Is Nothing Then
                        GoTo AddBlankRow
                    End If
                    ' This is reached only after an exception above. With no parent and no
                    ' subproject the name stays as it was; otherwise the task's Subproject value
                    ' is used, or the master file name as a last resort.
                    If SingleMSTask.Parent Is Nothing And SingleMSTask.Subproject = "" Then
                        i = 1
                    ElseIf SingleMSTask.Subproject > "" Then
                        Currentsubprojectname = SingleMSTask.Subproject
                    Else
                        Currentsubprojectname = ObjProject.FullName
                    End If
GetSubprojectCompleted:

                    '----------------------------------------------------------------------------------
                    ' Add check of selection flag here

                    If Len(SelectionFlag) > 3 And Not TaskSelectFlag(SingleMSTask) Then
                        ' Undoes the increment made above, so the row counter stays in step when a
                        ' task fails the selection filter.
                        currenttask = currenttask - 1
                        GoTo SkipThisMSTask
                    End If

                    ' End of selection flag addition
                    '----------------------------------------------------------------------------------

                    If SingleMSTask.Active = False Then
                        ' Inactive tasks give back their row number in the same way.
                        currenttask = currenttask - 1
                        GoTo SkipThisMSTask
                    End If

                    Try
                        mSwSingle.Start()
                        ' The three stopwatches add time across all tasks, because they are
                        ' started and stopped without a reset. On success the jump skips the
                        ' blank-row code.
                        PutOutSingleTask(SingleMSTask, totaltasks, ObjProject, ObjMilestones)
                        mSwSingle.Stop()
                        mSwCols.Start()
                        PutOutColumnValues(SingleMSTask, totaltasks, ObjProject, ObjMilestones, True)
                        mSwCols.Stop()
                        mSwPage.Start()
                        Setthecurrentpagefortask(totaltasks, ObjMilestones)
                        mSwPage.Stop()
                        GoTo SkipThisMSTask
                    Catch ex As Exception
                        mSwSingle.Stop()
                        mSwCols.Stop()
                        mSwPage.Stop()
                        ' Every stopwatch is stopped before logging so that a failed task adds no
                        ' time. The code then falls through to AddBlankRow, so the failed task
                        ' still gets a placeholder row.
                        logerrormessage("E4a task " & totaltasks & " in " & FNname & " at " & errortext & ": " & ex.Message, "PutOutTasks")
                    End Try
AddBlankRow:
                    Try
                        ' The placeholder puts "Blank Row" in cell 20 of the current row and sets
                        ' its outline level to one deeper than lastoutlinelevel.
                        ObjMilestones.putcell(currenttask, 20, "Blank Row")
                        SetFixOutlineLevel(currenttask, CShort(lastoutlinelevel + 1), ObjProject, ObjMilestones)
                    Catch ex As Exception
                        logerrormessage("E4b blank row " & currenttask & ": " & ex.Message, "PutOutTasks")
                    End Try
                End If
SkipThisMSTask:

                ' This runs for every item, including skipped and null ones, so the status text
                ' shows progress through the whole collection.
                currentrow = currenttask
                msg = "Task: " & currenttask & " of: " & taskstofollow
                Refreshstatusform(msg, ObjMilestones)
            Next
            BulkUpdateEnd(ObjMilestones)
            mSwTasks.Stop()
            ' Dependency lines are drawn only after every row is placed, because a successor may
            ' refer to a row written later.
            If ganttshowdependencies = 1 Then
                DoSuccessors(ObjMilestones)
            End If
            Refreshmilestones(ObjProject, ObjMilestones)

            ' The line count falls back to 10 if the chart returns something that is not a number.
            taskcount = SmartStringToInt(ObjMilestones.getnumberoflines(), 10)
            Try
                For lineNumber As Integer = taskcount To 1 Step -1
                    ' If the task has no first symbol index, maybe it should be deleted.
                    ' Scan the first 20 cells, looking for text, then if found,
                    ' don't delete the line.


                    If CInt(CStr(ObjMilestones.getnumberofsymbolsinline(lineNumber))) < 1 Then
                        For cellIndex As Integer = 1 To 20
                            If Len(CStr(ObjMilestones.getcelltext(lineNumber, cellIndex))) > 0 Then GoTo Deleteblankscompleted
                        Next
                        ObjMilestones.deletetaskline(lineNumber)
                    Else
                        GoTo Deleteblankscompleted
                    End If
                Next
            Catch deleteBlanksError As Exception
                logerrormessage("E5", "PutOutTasks")
            End Try
Deleteblankscompleted:

            Try
                ' CInt rounds to even, so 300 lines give 1.5, which becomes 2.
                SmarterC1INT(CInt(taskcount / 200))
                Refreshstatusform("Sorting", ObjMilestones)
                ' The flag is cleared before one full symbol sort is done here.
                bNeedToSortSymbols = False
                mSwSort.Restart()
                ObjMilestones.sortsymbols(0)
                mSwSort.Stop()
                Refreshstatusform("Finished Sorting", ObjMilestones)
                ' Logs the scan, the writing pass and its three parts, and the sort, using the
                ' task total from the scan.
                Logthis2("Import timing, " & taskstofollow & " tasks: scan " + SecondsText(mSwScan) & ", tasks " + SecondsText(mSwTasks) & " (symbols and tags " + SecondsText(mSwSingle) & ", column values " + SecondsText(mSwCols) & ", page " + SecondsText(mSwPage) & "), sort " + SecondsText(mSwSort), ObjMilestones)

            Catch ex As Exception
                logerrormessage("E6", "PutOutTasks")
            End Try
            Try
                ' The project's current date is written to the chart in the short date format.
                ProjectCurrentDate = CType(ObjProject.CurrentDate, Date)
                SetTheCurrentDate(FormatTheDateStringShort(ObjMilestones, ProjectCurrentDate), ObjMilestones)
            Catch ex As Exception
                logerrormessage("E7", "PutOutTasks")
            End Try

            ' Any failure while building the report is swallowed, so the import itself still
            ' completes.
            Try
                ' add here to capture mini-scan results - note any summary tasks that make progress reports a bad idea.
                ' These are projects where an early return happened after a prior user was working in their file.
                ' Either the outer summary tasks or any subproject summary tasks can cause need for a re-import.
                If MPCCodedSummary.GetShowCreationReportPref() Then
                    ' The source file name is the project's full name. If that is empty or
                    ' unreadable, the MSProjectFileName registry value is used; appending ""
                    ' guards against Nothing.
                    MPCCodedSummary.mStdSourceFile = ""
                    Try
                        MPCCodedSummary.mStdSourceFile = ObjProject.FullName
                    Catch nameProblem As Exception
                    End Try
                    If Len(Trim(MPCCodedSummary.mStdSourceFile & "")) < 1 Then
                        Try
                            MPCCodedSummary.mStdSourceFile = Getregistrysetting("MSProjectFileName", "")
                        Catch
                        End Try
                    End If
                    MPCCodedSummary.mStdAdded = totaltasks
                    Dim projectRows As Integer = 0
                    Try
                        ' This may be unnecessary when performing multi-file imports via the
                        ' wizard - it seems likely that a similar attribute exists for those
                        ' which contain subproject to import
                        projectRows = objTasks.Count
                    Catch
                    End Try
                    ' Skipped rows are the collection size minus the rows written. For example, 50
                    ' tasks and 42 rows give 8. If Count fails, projectRows stays 0 and the
                    ' negative result is clamped to 0.
                    MPCCodedSummary.mStdSkipped = projectRows - MPCCodedSummary.mStdAdded
                    If MPCCodedSummary.mStdSkipped < 0 Then MPCCodedSummary.mStdSkipped = 0
                    ' Also want to count how many symbols got dropped because their shape became a "none"
                    ' via Toolbox symbol marking for import.
                    ' Finally, count how many rows got a bar, and how many more qualified as blank.
                    MPCCodedSummary.mStdNullSymbols = 0
                    MPCCodedSummary.mStdBlankRows = 0
                    MPCCodedSummary.mStdRowsPlaced = 0
                    ' Caches, for each toolbox symbol number, whether its shape is 28, which is
                    ' the shape the code counts as none. Each toolbox symbol's shape is then read
                    ' at most once, however many lines use it.
                    Dim noneSymbol As New Dictionary(Of Integer, Boolean)()
                    ' Only lines with at least one symbol count as placed. Lines without symbols
                    ' add to no counter here.
                    For lineNo As Integer = 1 To SmartStringToInt(ObjMilestones.getnumberoflines(), 0)
                        Dim rowSymbolCount As Integer = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(lineNo), 0)
                        If rowSymbolCount >= 1 Then
                            MPCCodedSummary.mStdRowsPlaced += 1
                            Dim emptySymbols As Integer = 0
                            Dim matchSymbols As Integer = 0
                            Dim lastDate As String = ""
                            Dim matchDates As Boolean = True
                            For Y As Integer = 1 To rowSymbolCount
                                Dim checkSymbol As Integer = SmartStringToInt(ObjMilestones.getsymbolproperty(lineNo, Y, "symboltype"), 0)
                                Dim isNoneSymbol As Boolean = False
                                ' A symbol type below 1 is never looked up, so it counts as not
                                ' none.
                                If checkSymbol >= 1 AndAlso Not noneSymbol.TryGetValue(checkSymbol, isNoneSymbol) Then
                                    Dim shapeValue As Integer = 0
                                    Try
                                        Dim rawShape = ObjMilestones.gettoolboxsymbolproperty(checkSymbol, "shape")
                                        shapeValue = SmartStringToInt(rawShape, 0)
                                    Catch
                                    End Try
                                    isNoneSymbol = (shapeValue = 28)
                                    noneSymbol(checkSymbol) = isNoneSymbol
                                End If
                                ' emptySymbols counts the symbols whose shape is not none.
                                ' matchSymbols counts the none symbols and checks whether they all
                                ' share one date.
                                If isNoneSymbol Then
                                    MPCCodedSummary.mStdNullSymbols += 1
                                    matchSymbols += 1
                                    Dim thisDate As String = ""
                                    Try
                                        thisDate = CStr(ObjMilestones.getsymbolproperty(lineNo, Y, "Date"))
                                    Catch
                                    End Try
                                    If matchSymbols = 1 Then
                                        lastDate = thisDate
                                    ElseIf thisDate <> lastDate Then
                                        matchDates = False
                                    End If
                                Else
                                    emptySymbols += 1
                                End If
                            Next
                            ' A line counts as blank only when every symbol on it is none-shaped:
                            ' either a single one, or exactly two with the same date. Three or
                            ' more none symbols, or any other shape, do not count.
                            If emptySymbols = 0 Then
                                If matchSymbols = 1 OrElse (matchSymbols = 2 AndAlso matchDates <> False) Then
                                    MPCCodedSummary.mStdBlankRows += 1
                                End If
                            End If
                        End If
                    Next

                    ' Set the last-build flag before computing the report - the report uses the flag
                    ' to tailor its description of the "rescue rows" concept, for hypothetical cases
                    ' (like this import) where there could usefully have been rescue rows.
                    MPCCodedSummary.mLastBuildWasCoded = True


                    ' The report text is stored for later display. It is built only when the
                    ' creation report preference is on.
                    MPCCodedSummary.mCreationReportText = MPCCodedSummary.BuildStandardCreationReport(ObjMilestones)

                End If
            Catch ex As Exception   ' failure to show the report - unlikely, but plan for it!
            End Try

            ' Marks the routine's end in errortext for any later error messages.
            errortext = "Finish"


        End With

    End Sub

End Module
