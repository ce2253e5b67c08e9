' Refreshes one Milestones schedule, reached through the late-bound Objmilestones object, from an
' open Microsoft Project plan. Each Project task is matched to Milestones symbols by the field
' named in projectrefreshvariable. The routine prepares the schedule and reads its registry
' settings. It then refreshes the project summary task, makes a current-date pass and a baseline
' pass over the chosen tasks, and marks symbols whose tags went unmatched. Last come appending,
' value sets, reports and a summary line. Counts and flags live in module-level fields shared with
' other routines, and the "multi" interface types skip the steps that only suit a single
' interactive refresh.
Imports System.IO
Imports System.Math
Imports BrasaFen.CommonFunctions
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports ADODB
Imports Project = Microsoft.Office.Interop.MSProject.Project

Imports Microsoft.VisualBasic

Partial Public Module MPCRefreshMain


    Public Sub RefreshASingleMilestonesSchedule(ByVal Objproject As Project, ByVal Objmilestones As Object)
        ' The project's start and finish dates are stored in module fields before scanning, so
        ' routines called later can read them.
        formstatusformx.Show()
        MoveTheForm(formstatusformx)
        ProjectStartDate = CDate(Objproject.Start)
        ProjectFinishDate = CDate(Objproject.Finish)

        ' The issue scan and icon preparation both run before any symbol is touched, so they see
        ' the schedule as it was on entry.
        ScanScheduleForIssues(Objproject, Objmilestones)
        Call PrepareIconsForRefresh(Objproject, Objmilestones)
        Dim nLine As Integer
        Dim nSymbol, nLinecounter As Integer
        Dim lSelectedTasks As Object = Nothing
        Dim s3 As String

        Objmilestones.setlastusedmppfile(Objproject.FullName)
        ' The module-level highlightchangeddates setting is copied into the schedule's
        ' HighlightMarkedSymbols property as 1 or 0; any other value counts as 0.
        If highlightchangeddates = 1 Then
            Objmilestones.setmiscproperty("HighlightMarkedSymbols", 1)
        Else
            Objmilestones.setmiscproperty("HighlightMarkedSymbols", 0)
        End If

        ProjectFilterReset()

        Dim sRetvalue As String
        Dim sMSprojectidfromMilestones As String
        Dim tempStringusedinmultiplefuncs As String
        Dim localvariable, LocalString As String

        Try
            Logthis("getting Project task count", "RefreshASingleMilestonesSchedule", Objmilestones)
            ' If the Project task collection cannot be counted, the count becomes 0 and the error
            ' is logged under the marker "0.2" rather than stopping the refresh.
            nProjectTaskCount = SmartStringToInt(Objproject.Tasks.Count, 0)
        Catch ex As Exception
            nProjectTaskCount = 0
            s3 = "0.2"
            Logerrormessage(s3, "RefreshASingleMilestonesSchedule")
        End Try

        s3 = "projectrefreshvariable"
        localvariable = "uniqueid"

        ' The registry setting read here names the task field that GetTaskValue reads for every
        ' task below, so it decides how Project tasks are paired with symbol tags.
        projectrefreshvariable = Getregistrysetting(s3, localvariable)
        Dim lNumtasks As Integer

        ' The index returned here is used in two ways: it is retyped below when greater than 0,
        ' and it becomes the replacement symbol type for unmatched or flagged tags.
        obsoletesymbolindex = Unusedsymbol(Objmilestones)

        Logthis("getting Milestones task count", "RefreshASingleMilestonesSchedule", Objmilestones)
        Try
            ' The change flags are cleared for every Milestones line from 1 to the line count, so
            ' flags from an earlier refresh in the same session do not carry over. A failure sets
            ' lNumtasks to 0, which skips all symbol work below.
            lNumtasks = SmartStringToInt(Objmilestones.getnumberoflines, 1)
            For lLoopCounter As Integer = 1 To lNumtasks
                bThisTaskChanged(lLoopCounter) = False

            Next
        Catch ex As Exception
            lNumtasks = 0
            localvariable = "0.3"
            Call logerrormessage(localvariable, "RefreshASingleMilestonesSchedule")
        End Try

        LocalString = "Project task count: " & CStr(nProjectTaskCount) & " Milestones task count: " & CStr(lNumtasks)
        WriteOutRefreshRecord(LocalString, Objmilestones)
        LocalString = "Refreshing with: " & projectrefreshvariable
        WriteOutRefreshRecord(LocalString, Objmilestones)
        Logthis("Project task count: " & CStr(nProjectTaskCount) & " Milestones task count: " & CStr(lNumtasks), "RefreshASingleMilestonesSchedule", Objmilestones)
        Logthis(" Refreshing with: " & projectrefreshvariable, " ", Objmilestones)

        refreshoutputstring = "Refresh Results " & vbCrLf & " " & vbCrLf
        Logthis(" 102", "RefreshASingleMilestonesSchedule", Objmilestones)
        LocalString = refreshoutputstring
        WriteOutRefreshRecord(LocalString, Objmilestones)
        Logthis2(refreshoutputstring, Objmilestones)
        refreshoutputstring = "Refreshing with: " & UCase(Objproject.Name) & " " & vbCrLf & " " & vbCrLf

        Call MilesSetStatusMessage(refreshoutputstring, "", "", Objmilestones)
        LocalString = refreshoutputstring
        WriteOutRefreshRecord(LocalString, Objmilestones)
        Logthis2(refreshoutputstring, Objmilestones)
        Logthis2("Refreshing " & UCase(MilestonesFileName) & " with: " & UCase(Objproject.Name), Objmilestones)
        Logthis2("  ", Objmilestones)

        Logthis("Refreshing " & UCase(MilestonesFileName) & " with: " & UCase(Objproject.Name), " ", Objmilestones)
        Logthis("  ", "  ", Objmilestones)

        s3 = "refreshmilestonesfilename"
        localvariable = " "
        ' Log lines above this point that show MilestonesFileName use whatever value the module
        ' held on entry; this read replaces it for the rest of the run.
        MilestonesFileName = Getregistrysetting(s3, localvariable)

        refreshoutputstring = "Refreshing Milestones Professional file: " & MilestonesFileName & " " & vbCrLf
        LocalString = refreshoutputstring
        WriteOutRefreshRecord(LocalString, Objmilestones)
        Logthis2(refreshoutputstring, Objmilestones)

        ' chartcreationversion is raised to at least 9 and never lowered.
        If chartcreationversion < 9 Then chartcreationversion = 9

        Objmilestones.ResetEscapeKey()
        Logthis(" 105", "RefreshASingleMilestonesSchedule", Objmilestones)

        Call GetDateFormat(Objmilestones)

        ' Status symbols are cleared only when both percent-complete refresh and individual
        ' percent complete are enabled, or, in the next check, for any interface type containing
        ' "multi".
        If RefreshPC = 1 Then
            If SetIndividualPercentComplete = 1 Then
                Objmilestones.DeleteAllStatusSymbols()
            End If
        End If

        If InStr(ProjectInterfaceType, "multi") > 0 Then
            Objmilestones.DeleteAllStatusSymbols()
        End If

        ' All symbol matching, the obsolete check and appending happen only when the schedule has
        ' at least one line. Value sets and the closing summary still run when it has none.
        If lNumtasks >= 1 Then

            Logthis(" 106", "RefreshASingleMilestonesSchedule", Objmilestones)
            If RefreshDependentSymbols = 1 Then   'SET AUTOMATIONDEPENDENCYMODE to 1
                Objmilestones.SetAutomationDependencyMode("on")
                Objmilestones.SetMiscProperty("DependencyMode", 1)
            Else
                Objmilestones.SetAutomationDependencyMode("off")
            End If
            Objmilestones.use20columns()

            Logthis(" 107", "RefreshASingleMilestonesSchedule", Objmilestones)
            bdynamicrollup = False
            If majortypestring = "codedsummary" And ptemplatename = "dynamicrollup" Then
                bdynamicrollup = True
            End If

            ' Index 0 means no unused symbol was found, so the toolbox is left alone. Otherwise
            ' the symbol's type depends on whether obsolete highlighting is on and no replacement
            ' symbol has been chosen.
            If obsoletesymbolindex > 0 Then
                If HighlightObsoleteMilestones = 1 Then
                    If ObsoleteNewSymbol = 0 Then
                        Objmilestones.settoolboxsymbolproperty(obsoletesymbolindex, "Type", 59)
                    End If

                Else
                    Objmilestones.settoolboxsymbolproperty(obsoletesymbolindex, "type", 28)

                End If

            End If
            Logthis(" 108", "RefreshASingleMilestonesSchedule", Objmilestones)


            ' nSymbol starts as the Project task count and is the divisor for the progress
            ' percentage, unless a task selection below replaces it.
            nSymbol = nProjectTaskCount
            Logthis(" 108", "RefreshASingleMilestonesSchedule", Objmilestones)


            ' The project summary task gets the baseline refresh first and then the current
            ' refresh, before either per-task pass. It is also left in tsk while those calls run.
            sRetvalue = GetTaskValue(Objproject.ProjectSummaryTask, projectrefreshvariable, Objproject, Objmilestones)

            If Len(sRetvalue) >= 1 Then
                tsk = Objproject.ProjectSummaryTask
                Logthis("9.1", "refreshasingle", Objmilestones)
                Call RefreshFoundTasksBaseline(sRetvalue, True, Objproject.ProjectSummaryTask, Objproject, Objmilestones)
                Logthis("9.2", "refreshasingle", Objmilestones)
                Call Refreshfoundtasks(sRetvalue, True, Objproject.ProjectSummaryTask, Objproject, Objmilestones)
                Logthis("9.3", "refreshasingle", Objmilestones)

            End If
            Dim n1 As Integer
            Dim nSymbolloop As Integer
            n1 = 0
            Logthis("9.4", "refreshasingle", Objmilestones)

            ' "refreshmulti" always uses every task. Otherwise, when the plan is not from a server
            ' list and only visible tasks are wanted, the user's selection is used; fewer than 2
            ' selected tasks widens it to all tasks.
            If ProjectInterfaceType = "refreshmulti" Then
                lSelectedTasks = Objproject.Tasks
            Else
                If iProjectServerList = 0 And iRefreshOnlyVisibleTasks = 1 Then 'refresh only selected
                    Try
                        lSelectedTasks = Objproject.Tasks.Application.ActiveSelection.Tasks
                        nSymbol = lSelectedTasks.count
                        If nSymbol < 2 Then 'user selected less than 2 tasks.
                            lSelectedTasks = Objproject.Tasks.Application.SelectAll
                            lSelectedTasks = Objproject.Tasks.Application.ActiveSelection.Tasks
                        End If
                        nSymbol = lSelectedTasks.count

                    Catch exc As Exception
                        ' If reading the selection fails, every project task is used but nSymbol
                        ' keeps its earlier value, so the percentage can pass 100 and is then
                        ' clamped.
                        lSelectedTasks = Objproject.Tasks
                        Logthis("Active task selection failed. Selecting All Tasks in Project.", "RefreshASingleMilestonesSchedule", Objmilestones)
                    End Try
                Else
                    lSelectedTasks = Objproject.Tasks
                End If
                Logthis("9.5", "refreshasingle", Objmilestones)
            End If
            ' Pass 1 refreshes current dates. Any exception ends the pass, is logged with the task
            ' position reached, and the routine still continues with the baseline pass.
            Try
                For Each tsk In lSelectedTasks
                    n1 += 1


                    ' For example, task 3 of 8 gives 37.5, which CInt rounds to the even value 38.
                    ' Results above 100 are capped at 100.
                    nSymbolloop = SmarterC1INT(CInt((n1 / nSymbol) * 100))
                    If nSymbolloop > 100 Then nSymbolloop = 100
                    Call MilesSetStatusMessage("Pass 1-Task:" & n1 & " of:" & nSymbol & " " & nSymbolloop & "%", "", "", Objmilestones)
                    If tsk IsNot Nothing Then

                        sRetvalue = GetTaskValue(tsk, projectrefreshvariable, Objproject, Objmilestones)
                        ' The cleaned value is stored in refreshreportProjectID so routines called
                        ' for this task can report which Project ID they are handling.
                        sRetvalue = FixedUpText(sRetvalue)
                        refreshreportProjectID = sRetvalue
                        If Len(sRetvalue) >= 1 Then
                            ' Pressing Escape leaves the whole routine at once, so value sets,
                            ' reports and the summary line are not produced.
                            If Checkforescapekey(Objproject, Objmilestones) Then Exit Sub
                            ' While dependent symbols are being refreshed, the current-date pass
                            ' runs with LockBaseline and dependency mode set to 1. The baseline
                            ' pass below sets both to 0.
                            If RefreshDependentSymbols = 1 Then   'SET AUTOMATIONDEPENDENCYMODE to 1
                                Objmilestones.setmiscproperty("LockBaseline", 1)
                                Objmilestones.setautomationdependencymode("1")
                                Objmilestones.SetMiscProperty("DependencyMode", 1)
                            End If
                            Logthis("Refreshing Microsoft Project task: " & sRetvalue, "RefreshASingleMilestonesSchedule", Objmilestones)

                            Call Refreshfoundtasks(sRetvalue, True, tsk, Objproject, Objmilestones)

                        End If

                    End If
                Next


            Catch ex As Exception
                LocalString = "Pass 1 stopped at task " & CStr(n1) & ": " & ex.Message
                Logerrormessage(LocalString, "RefreshASingleMilestonesSchedule")
                WriteOutRefreshRecord(LocalString, Objmilestones)
            End Try
            Logthis("9.6", "refreshasingle", Objmilestones)
            n1 = 0
            ' Pass 2 walks the same task collection to refresh baseline dates. Unlike pass 1, it
            ' has no exception handler, so an error here leaves the routine.
            For Each tsk In lSelectedTasks
                n1 += 1


                nSymbolloop = SmarterC1INT(CInt((n1 / nSymbol) * 100))
                If nSymbolloop > 100 Then nSymbolloop = 100
                Call MilesSetStatusMessage("Pass 1-Task:" & n1 & " of:" & nSymbol & " " & nSymbolloop & "%", "", "", Objmilestones)

                If tsk IsNot Nothing Then
                    ' Here the raw field value is used without the FixedUpText cleanup applied in
                    ' pass 1.
                    sRetvalue = GetTaskValue(tsk, projectrefreshvariable, Objproject, Objmilestones)   'just passing task, avoids default scope problems

                    Logthis("Refreshing baseline tasks for Unique ID: " & sRetvalue, " ", Objmilestones)
                    refreshreportProjectID = sRetvalue
                    If Len(sRetvalue) >= 1 Then
                        If Checkforescapekey(Objproject, Objmilestones) Then Exit Sub
                        If RefreshDependentSymbols = 1 Then   'SET AUTOMATIONDEPENDENCYMODE to 1
                            Objmilestones.setmiscproperty("LockBaseline", 0)
                            Objmilestones.setautomationdependencymode("0")
                            Objmilestones.SetMiscProperty("DependencyMode", 0)
                        End If
                        Call RefreshFoundTasksBaseline(sRetvalue, True, tsk, Objproject, Objmilestones)
                    End If

                End If

            Next
            Logthis("9.7", "refreshasingle", Objmilestones)
            Dim n2 As Integer
            Dim nsymbolsininc As Integer
            n2 = 0
            ' The obsolete check runs only when HighlightObsoleteMilestones is nonzero. For
            ' "multi" interface types it jumps straight to the value-set refresh, which also skips
            ' appending tasks.
            If HighlightObsoleteMilestones <> 0 Then

                If InStr(ProjectInterfaceType, "multi") > 0 Then
                    GoTo RefreshValueSets
                End If
                ' The line count is read again because lines may have changed during the two
                ' passes.
                nLine = SmartStringToInt(Objmilestones.getnumberoflines, 1)
                Logthis2("Number of rows in Milestones schedule " & nLine, Objmilestones)
                Logthis2("----------------------------", Objmilestones)
                Logthis2("Checking for Obsolete Milestones", Objmilestones)
                Call MilesSetStatusMessage("Checking for Obsolete Milestones", "", "", Objmilestones)
                For nLinecounter = 1 To nLine
                    nsymbolsininc = SmartStringToInt(Objmilestones.getnumberofsymbolsinline(nLinecounter), 1)
                    If nsymbolsininc > 0 Then
                        For nSymbol = 1 To nsymbolsininc
                            sMSprojectidfromMilestones = CStr(Objmilestones.getsymbolproperty(nLinecounter, nSymbol, "symboltag"))
                            ' Only symbols whose tag is longer than 3 characters are checked;
                            ' shorter or empty tags are treated as untagged.
                            If Len(sMSprojectidfromMilestones) > 3 Then

                                tempflagval = Getsymbolflag(nLinecounter, nSymbol, Objmilestones) 'point flag symbol index here, we need the flag value


                                ' A flag of 0 means no Project task matched this tag during the
                                ' passes. The symbol is retyped only when
                                ' HighlightObsoleteMilestones is exactly 1, but it is always
                                ' listed and counted.
                                If tempflagval = 0 Then
                                    If HighlightObsoleteMilestones = 1 Then

                                        ' A chosen replacement symbol (ObsoleteNewSymbol > 0)
                                        ' takes priority over the unused toolbox symbol found at
                                        ' the start.
                                        Objmilestones.setsymbolproperty(nLinecounter, nSymbol, "SymbolType", If(ObsoleteNewSymbol > 0, ObsoleteNewSymbol, obsoletesymbolindex))

                                    End If
                                    tempStringusedinmultiplefuncs = "Row: " & nLinecounter & " Symbol: " & nSymbol & " Tag: " & sMSprojectidfromMilestones & " not found."
                                    ' n2 counts unmatched symbols in this run only, so the header
                                    ' block is written once, before the first one.
                                    ' nUnmatchedSymbols keeps a running total in a module field.
                                    If n2 = 0 Then
                                        LocalString = " "
                                        WriteOutRefreshRecord(LocalString, Objmilestones)
                                        LocalString = "--------------------------------"
                                        WriteOutRefreshRecord(LocalString, Objmilestones)
                                        LocalString = "Symbols with tags for which no match could be found in Project:"
                                        WriteOutRefreshRecord(LocalString, Objmilestones)
                                        LocalString = " "
                                        WriteOutRefreshRecord(LocalString, Objmilestones)
                                        Logthis2(" ", Objmilestones)
                                        Logthis2("--------------------------------", Objmilestones)
                                        Logthis2("Symbols with tags for which no match could be found in Project:", Objmilestones)
                                        Logthis2(" ", Objmilestones)
                                    End If
                                    WriteOutRefreshRecord(tempStringusedinmultiplefuncs, Objmilestones)


                                    Logthis2(tempStringusedinmultiplefuncs, Objmilestones)
                                    n2 += 1
                                    nUnmatchedSymbols += 1
                                End If
                                ' A flag value of 4 always switches the symbol to the unused
                                ' toolbox symbol, whatever the highlight setting.
                                If tempflagval = 4 Then
                                    Objmilestones.setsymbolproperty(nLinecounter, nSymbol, "SymbolType", obsoletesymbolindex)
                                End If
                            End If
                        Next nSymbol  ' do next iteration of the loop here
                    End If
                Next nLinecounter


            End If
            ' Appending is controlled by a registry integer read on each run. It happens after the
            ' obsolete check, so appended tasks are never marked as unmatched.
            AppendNewTasks = Getregistrysettinginteger("iAppendTasks", CStr(0))
            If AppendNewTasks = 1 Then
                Call MilesSetStatusMessage("Checking for tasks to be appended", "", "", Objmilestones)
                Call AppendTasks(Objproject, Objmilestones)
            End If
            Logthis("9.8", "refreshasingle", Objmilestones)

        End If
' Reached from the end of the line-count block or by the jump for "multi" interface types.
RefreshValueSets:
        Call MilesSetStatusMessage("Refreshing ValueSets", "", "", Objmilestones)
        Logthis("9.9", "refreshasingle", Objmilestones)
        Refreshvaluesets(Objproject, Objmilestones)

        If ProjectInterfaceType <> "refreshmulti" And ProjectInterfaceType <> "refreshmultipserver" Then
            If iReportProjectTasksNotMatched = 1 Then
                ' The not-matched report receives lSelectedTasks, which is still Nothing when the
                ' schedule had no lines.
                ReportProjectTasksNotMatched(Objproject, Objmilestones, lSelectedTasks)
            End If

        End If


        refreshoutputstring = "Refresh Complete." & dateschanged & " date(s) changed" & vbCrLf & vbCrLf
        Logthis(refreshoutputstring, "", Objmilestones)

        ' Queued slip symbols are applied before nSlipsMarked is read, so the count in the summary
        ' includes them.
        ApplyQueuedSlipSymbols(Objmilestones)
        If nSlipsMarked > 0 Then
            refreshoutputstring = refreshoutputstring & " " & nSlipsMarked & " slips marked (" & SlipAction & ")"
        End If


        If nTasksMerged > 0 Then
            refreshoutputstring = refreshoutputstring & " " & nTasksMerged & " tasks merged onto existing rows"

        End If
        If nTasksAppended > 0 Then
            refreshoutputstring = refreshoutputstring & " " & nTasksAppended & " Tasks appended"
        End If
        ' Reports on untagged and inactive symbols, and the final 100% status, are only for
        ' interface types that do not contain "multi".
        If InStr(ProjectInterfaceType, "multi") = 0 Then
            If iReportTasksNotTagged Then
                Logthis(refreshoutputstring, "iReportTasksNotTagged 2", Objmilestones)
                Call ReportMilestonesSymbolsNotTagged(Objproject, Objmilestones)
            End If
            If iReportInactiveTasks Then
                Call ReportMilestonesNotActive(Objmilestones)
            End If
            Call MilesSetStatusMessage("100%", "", "", Objmilestones)
        End If


        ' dateschanged is added to a running total so a multi-schedule refresh can report the
        ' combined number of changed dates.
        multiNsymbolsChanged = multiNsymbolsChanged + dateschanged
        Logthis(refreshoutputstring, "WriteOutRefreshRecord 2", Objmilestones)
        LocalString = refreshoutputstring
        WriteOutRefreshRecord(LocalString, Objmilestones)
        Logthis2(refreshoutputstring, Objmilestones)
        Logthis(refreshoutputstring, "refreshasinglemilestonesschedule", Objmilestones)
        Logthis(" -------------------------------------------", "refreshasinglemilestonesschedule", Objmilestones)
        ' bSomesymbolswrongtype is set by other routines during the passes; this only adds a
        ' notice to the log and the refresh record.
        If bSomesymbolswrongtype Then
            Logthis2("Some symbols in the Milestones schedule are using the wrong type.  See individual date updates for more information.", Objmilestones)
            LocalString = "Some symbols in the Milestones schedule are using the wrong type.  See individual date updates for more information."
            WriteOutRefreshRecord(LocalString, Objmilestones)
        End If

        ' Single-schedule runs may prompt to reset the date range, then sort the task rows and
        ' return. Only interface types containing "multi" continue past the second check.
        If InStr(ProjectInterfaceType, "multi") = 0 Then
            PromptResetRangeIfAllOutside(Objmilestones)
        End If
        If InStr(ProjectInterfaceType, "multi") = 0 Then
            Sortalltaskrows(Objproject, Objmilestones)
            Exit Sub
        End If
        If InStr(ProjectInterfaceType, "multi") = 0 And ProjectInterfaceType <> "psrefreshmenu" Then
            CleanupAndEnd(Objproject, Objmilestones)
        End If

    End Sub


End Module
