' Runs the DCMA 14-point checks on a schedule and writes the results as a scorecard on a
' milestones sheet. RunDcmaAssessment reads an MS Project schedule through the object model, and
' RunDcmaAssessmentP6 reads a parsed P6 export. Each one counts offenders and populations in one
' pass over the tasks and one pass over the links, then builds a DcmaAssessment that holds
' fourteen DcmaTest entries in test-number order. PutOutDcmaScorecard works only from that result,
' so it must run after an assessment has finished. Both phases read the public module-level
' settings below, and each entry point sets MPCWizMain.FNname as it starts.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject

Public Module MPCDcmaAssessment

    ' DCMA 14-point schedule assessment (the DCMA-14).
    '
    ' This is a read-only measurement of the plan represented by the file. It reads the project
    ' through the MSP object model (or a P6 XML export) and computes the metrics mechanically:
    ' logic, leads, lags, relationship types, hard constraints, high float, negative float, high
    ' duration, invalid dates, resources, missed tasks, plus the CPLI and BEI indices. It does not
    ' edit the schedule.
    '
    ' Each test reports what was measured and what it was measured against; the results are written
    ' to a scorecard on a milestones sheet.
    '
    ' Design: the assessment (the metrics calculation) returns a structured result carrying
    ' counts, values and detail rows. Writing the milestones sheet runs separately and is
    ' driven from that result.

    Private Const LINK_FF As Integer = 0
    ''' <summary>
    ''' These link-type codes are compared with TaskDependency.Type, and their values match the MS
    ''' Project interop link-type enumeration (FF, FS, SF, SS).
    ''' </summary>
    Private Const LINK_FS As Integer = 1
    Private Const LINK_SF As Integer = 2
    Private Const LINK_SS As Integer = 3

    ''' <summary>
    ''' Constraint codes compared with Task.ConstraintType, using the MS Project values for Must
    ''' Start On, Must Finish On, Start No Later Than and Finish No Later Than. The MSP loop also
    ''' counts code 1, As Late As Possible, separately.
    ''' </summary>
    Private Const CON_MSO As Integer = 2
    Private Const CON_MFO As Integer = 3
    Private Const CON_SNLT As Integer = 5
    Private Const CON_FNLT As Integer = 7

    ''' <summary>
    ''' Base file name of the scorecard layout; PutOutDcmaScorecard adds the "msp\" folder and the
    ''' ".mlr" extension to it.
    ''' </summary>
    Private Const DcmaTemplateName As String = "DCMA"

    ''' <summary>
    ''' Sheet column indexes for the five cells of a test heading row. Detail rows use only COL_TEST
    ''' and clear the other four.
    ''' </summary>
    Private Const COL_TEST As Integer = 7
    Private Const COL_VALUE As Integer = 6
    Private Const COL_THRESHOLD As Integer = 5
    Private Const COL_COUNT As Integer = 4
    Private Const COL_RESULT As Integer = 3

    ' Thresholds the assessment is measured against. Every test result carries its threshold text.
    Public DcmaHighFloatDays As Integer = 44
    ''' <summary>
    ''' Measured in working days after MinutesToDays (MSP) or after dividing hours by 8 (P6). Tasks
    ''' strictly above this value are offenders. The threshold text on each test is a literal in the
    ''' AddTest calls, so changing these numbers does not change that text, apart from the float and
    ''' duration test names, which embed the value.
    ''' </summary>
    Public DcmaHighDurationDays As Integer = 44
    Public DcmaPercentThreshold As Double = 5          ' percentage tests pass at or below 5%
    Public DcmaRelationshipFSTarget As Double = 90     ' relationship-mix test passes at or above 90% FS
    Public DcmaIndexThreshold As Double = 0.95         ' CPLI and BEI pass at or above 0.95

    ' Settings for the CPLI milestone and the detail rows. Empty CPLI milestone name means the
    ' program finish is used.
    Public DcmaCpliMilestoneName As String = ""
    ''' <summary>
    ''' Cap on the detail lines stored per test; AddDetail stops adding at this count, and the
    ''' scorecard then writes a "... and N more" line taken from Offenders.
    ''' </summary>
    Public DcmaMaxDetailRows As Integer = 100
    ''' <summary>
    ''' Collapses detail rows under their headings after writing, and only applies when
    ''' DcmaFlatDetails is False.
    ''' </summary>
    Public DcmaRollUpOnBuild As Boolean = True
    ''' <summary>
    ''' When True, detail rows stay at outline level 1 with a five-space indent, roll-up is turned
    ''' off, and the lines per page cover every written row.
    ''' </summary>
    Public DcmaFlatDetails As Boolean = False


    ''' <summary>
    ''' A Nothing list is ignored, and additions past DcmaMaxDetailRows are dropped without notice.
    ''' The true count is kept separately in the test's Hits and Offenders.
    ''' </summary>
    Private Sub AddDetail(ByVal list As List(Of String), ByVal text As String)

        If list Is Nothing Then Return
        If list.Count < DcmaMaxDetailRows Then list.Add(text)

    End Sub


    ''' <summary>
    ''' Turns one of the four hard-constraint codes into the wording used in detail lines. It is
    ''' only called after the caller has matched one of those codes, so the Else text appears only
    ''' if the constants change.
    ''' </summary>
    Private Function ConstraintName(ByVal ct As Integer) As String

        Select Case ct
            Case CON_MSO
                Return "Must Start On"
            Case CON_MFO
                Return "Must Finish On"
            Case CON_SNLT
                Return "Start No Later Than"
            Case CON_FNLT
                Return "Finish No Later Than"
            Case Else
                Return "hard constraint"
        End Select

    End Function


    ''' <summary>
    ''' Turns a link-type code into its two-letter abbreviation for the non-FS detail lines; any
    ''' code outside 0 to 3 shows as "?".
    ''' </summary>
    Private Function LinkName(ByVal lt As Integer) As String

        Select Case lt
            Case LINK_FF
                Return "FF"
            Case LINK_FS
                Return "FS"
            Case LINK_SF
                Return "SF"
            Case LINK_SS
                Return "SS"
            Case Else
                Return "?"
        End Select

    End Function


    ''' <summary>
    ''' Builds "UniqueID  Name" for detail lines. The task is late-bound, so each property read has
    ''' its own Try, and a failed read leaves that part empty instead of stopping the label.
    ''' </summary>
    Private Function TaskLabel(ByVal tsk As Object) As String

        Dim strid As String = ""
        Dim strname As String = ""

        Try
            strid = tsk.UniqueID
        Catch ex As Exception
        End Try

        Try
            strname = Trim(tsk.Name)
        Catch ex As Exception
        End Try

        ' When the UniqueID cannot be read, only the trimmed name is returned, with no leading
        ' spaces.
        If Len(strid) > 0 Then
            Return strid & "  " & strname
        Else
            Return strname
        End If

    End Function


    ''' <summary>
    ''' The MS Project object model gives Duration, TotalSlack and Lag in minutes. For example, 4800
    ''' minutes at 8 hours per day gives 4800 / 60 / 8 = 10 working days.
    ''' </summary>
    Private Function MinutesToDays(ByVal minutes As Double) As Double

        Dim hours As Double = MPCMain.HoursPerDay

        ' A HoursPerDay below 1, including 0 when it is unset, would give a division by zero or
        ' inflated day counts, so 8 hours is used instead.
        If hours < 1 Then hours = 8

        ' minutes to working days, using the hours per working day
        Return minutes / 60 / hours

    End Function


    ''' <summary>
    ''' Any exception from the conversion gives 0, so an unreadable slack or duration counts as zero
    ''' days and neither high nor negative.
    ''' </summary>
    Private Function SafeDouble(ByVal o As Object) As Double

        Try
            Return MPCAltezo.Smartobjecttostringtodouble2(o)
        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Nothing or a value that CInt cannot convert gives the caller's fallback; CInt rounds
    ''' fractional values instead of failing.
    ''' </summary>
    Private Function SafeInt(ByVal o As Object, ByVal fallback As Integer) As Integer

        Try
            If o Is Nothing Then Return fallback
            Return CInt(o)
        Catch ex As Exception
            Return fallback
        End Try

    End Function


    ''' <summary>
    ''' A date field counts as set only if it is non-empty text that converts with CDate to a year
    ''' after 1900. Text that will not convert makes CDate throw, and the result is False.
    ''' </summary>
    Private Function IsRealDate(ByVal o As Object) As Boolean

        Try
            If o Is Nothing Then Return False
            If Len(Trim(CStr(o))) = 0 Then Return False
            ' Placeholder dates at or before 1900 fail this check, so unset dates are left out of
            ' comparisons with the status date.
            Return CDate(o).Year > 1900
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Returns a percentage from 0 to 100 and gives 0 for an empty population, so a 0/0 test still
    ''' compares as passing. AddTest overrides that case with NOT EVALUATED. For example, 3 hits in
    ''' 60 gives 5.0, which passes the at-or-below-5% rule.
    ''' </summary>
    Private Function Pct(ByVal hits As Integer, ByVal population As Integer) As Double

        If population < 1 Then Return 0
        Return (hits * 100.0) / population

    End Function


    ' Adds a completed test to the assessment and sets its pass/fail from the threshold comparison.
    ' A test with an empty population is reported as not evaluated rather than passed.

    Private Function AddTest(ByVal a As DcmaAssessment, ByVal number As Integer, ByVal name As String,
                             ByVal hits As Integer, ByVal population As Integer, ByVal threshold As String,
                             ByVal passes As Boolean, Optional ByVal note As String = "",
                             Optional ByVal details As List(Of String) = Nothing) As DcmaTest

        ' Builds one scored test from the counts the caller gathered. The caller works out the
        ' pass flag itself, because the comparison direction differs between tests.
        Dim test As New DcmaTest

        test.Number = number
        test.Name = name
        test.Hits = hits
        test.Population = population
        ' Offenders starts equal to Hits. The relationship-type test overwrites it with the non-FS
        ' count, because its Hits holds the FS links.
        test.Offenders = hits
        test.Value = Pct(hits, population)
        test.Threshold = threshold
        test.Note = note

        ' The population check comes before the pass flag, so a test with nothing to measure is
        ' never reported as PASS or FAIL.
        If population < 1 Then
            test.Status = "NOT EVALUATED"
            If Len(test.Note) = 0 Then test.Note = "no tasks in population"
        Else
            test.Status = IIf(passes, "PASS", "FAIL")
        End If

        ' Without a details list the test keeps the empty list created by DcmaTest, so Details is
        ' never Nothing here.
        If details IsNot Nothing Then test.Details = details

        a.Tests.Add(test)

        ' Returning the test lets a caller change a field after it has been added, as the test 4
        ' calls do with Offenders.
        Return test

    End Function


    ' Entry point for an MS Project schedule. Runs the assessment and puts the results on the
    ' milestones sheet.

    Public Sub BuildDcmaScorecardFromProject(ByVal objproject As MSProject.Project, ByVal milestonesobject As Object)

        ' The application object is kept on MPCMain; a failure to read it is ignored and does not
        ' stop the assessment.
        Try
            MPCMain.MicrosoftProjectObject = objproject.Application
        Catch ex As Exception
        End Try

        ' The assessment must finish before output, because the scorecard's title and summary
        ' counts come from the finished result.
        Dim a As DcmaAssessment = RunDcmaAssessment(objproject)

        PutOutDcmaScorecard(a, milestonesobject)

    End Sub


    ''' <summary>
    ''' Reads the MS Project schedule and returns the assessment; it makes no change to the project.
    ''' If the task collection cannot be read, it returns an assessment with no tests and zero
    ''' counts.
    ''' </summary>
    Public Function RunDcmaAssessment(ByVal ObjProject As Global.Microsoft.Office.Interop.MSProject.Project) As DcmaAssessment

        Dim a As New DcmaAssessment
        ' Recorded on MPCWizMain as the current function name.
        MPCWizMain.FNname = "RunDcmaAssessment"

        ' If neither a status date nor a project start can be read, the status date stays at
        ' Date.MinValue and HasStatusDate stays False. No actual or baseline finish is then on or
        ' before it, so the BEI and missed-task populations stay empty.
        Dim statusdate As DateTime = Date.MinValue

        Try
            a.ProjectName = ObjProject.Name
        Catch ex As Exception
        End Try


        ' ------------------------------------------------------------------ 
        ' 1. Status date: the project's Status Date field when one is set, otherwise today's date.
        ' ------------------------------------------------------------------

        Try
            ' Today's date is used only when the project start is a real date, so a project with
            ' no readable start keeps Date.MinValue.
            If IsRealDate(ObjProject.StatusDate) Then
                statusdate = CDate(ObjProject.StatusDate)
                a.HasStatusDate = True
            ElseIf IsRealDate(ObjProject.ProjectStart) Then
                ' Takes only the date part of Now, so comparisons with task dates are made from
                ' midnight.
                statusdate = Now.Date
                a.HasStatusDate = False
            End If
        Catch ex As Exception
        End Try


        ' status date and project dates stored on the result
        a.StatusDate = statusdate
        Try
            ' Both dates must be real, and HasProjectDates is set only when the finish is later
            ' than the start, which is what the scorecard's date range needs.
            If IsRealDate(ObjProject.ProjectStart) AndAlso IsRealDate(ObjProject.ProjectFinish) Then
                a.ProjectStart = CDate(ObjProject.ProjectStart)
                a.ProjectFinish = CDate(ObjProject.ProjectFinish)
                a.HasProjectDates = (a.ProjectFinish > a.ProjectStart)
            End If
        Catch ex As Exception
        End Try

        ' counts
        Dim badLogic As Integer = 0
        ' Each bad* counter is the offender count for one test, and each population_* counter is
        ' its denominator; the two are paired up in the AddTest calls in section 4.
        Dim badConstraint As Integer = 0
        Dim badHighFloat As Integer = 0
        Dim badNegativeFloat As Integer = 0
        Dim badHighDuration As Integer = 0
        Dim badInvalidDates As Integer = 0
        Dim badResources As Integer = 0
        Dim badMissedTasks As Integer = 0
        Dim population_results As Integer = 0
        Dim badCNLATs As Integer = 0
        Dim population_incomplete As Integer = 0
        Dim population_tasks As Integer = 0
        Dim population_resources As Integer = 0
        Dim population_missedtasks As Integer = 0
        Dim population_BEIAvailable As Integer = 0
        Dim population_BEICompleted As Integer = 0
        Dim population_nobaseline As Integer = 0
        Dim badLeaders As Integer = 0
        Dim badLaggers As Integer = 0
        Dim badFS As Integer = 0
        Dim population_relationships As Integer = 0

        ' One detail list per test; AddDetail caps each one at DcmaMaxDetailRows while the
        ' counters keep the full totals.
        Dim resultlogic As New List(Of String)
        Dim resultconstraint As New List(Of String)
        Dim resulthighfloat As New List(Of String)
        Dim resultnegativefloat As New List(Of String)
        Dim resulthighduration As New List(Of String)
        Dim resultinvaliddates As New List(Of String)
        Dim resultresources As New List(Of String)
        Dim resultmissedtasks As New List(Of String)
        Dim resultleaders As New List(Of String)
        Dim resultlaggers As New List(Of String)
        Dim resultfs As New List(Of String)

        Dim collectionOfTasks As Object = Nothing
        Dim tsk As MSProject.Task

        ' The collection is read once and reused in the task pass, the relationship pass and both
        ' CPLI searches.
        Try
            collectionOfTasks = ObjProject.Tasks
        Catch ex As Exception
        End Try

        If collectionOfTasks Is Nothing Then Return a


        ' ------------------------------------------------------------------ 
        ' 2. One pass over the tasks. Every task test is driven off this single loop.
        ' ------------------------------------------------------------------

        For Each tsk In collectionOfTasks

            ' Summary, inactive and external tasks are skipped before any counting, and a task
            ' whose flags cannot be read is skipped too.
            If tsk IsNot Nothing Then

                Try
                    If tsk.Summary Then Continue For
                    If tsk.Active = False Then Continue For        ' inactive excluded
                    If tsk.ExternalTask Then Continue For        ' external excluded
                Catch
                    Continue For
                End Try

                ' This counts every remaining task, complete or not, and becomes TasksConsidered.
                population_tasks += 1

                ' A task counts as complete only at 100%; an unreadable percentage becomes 0, so
                ' the task is treated as not started and incomplete.
                Dim percentcomplete As Double = SafeDouble(tsk.PercentComplete)
                Dim taskcomplete As Boolean = (percentcomplete >= 100)
                Dim milestone As Boolean = False

                Try : milestone = tsk.Milestone : Catch : End Try

                ' ---------- BEI population ----------
                Try
                    ' BEI denominator: tasks whose baseline finish is on or before the status
                    ' date. Tasks with no real baseline finish are counted apart for the caveat
                    ' note.
                    If IsRealDate(tsk.BaselineFinish) Then
                        If CDate(tsk.BaselineFinish) <= statusdate Then
                            population_BEIAvailable += 1
                        End If
                    Else
                        population_nobaseline += 1
                    End If
                Catch : End Try
                Try
                    ' BEI numerator: tasks actually finished on or before the status date. This
                    ' check does not look at the baseline, so it is counted separately from the
                    ' denominator check above.
                    If IsRealDate(tsk.ActualFinish) AndAlso CDate(tsk.ActualFinish) <= statusdate Then
                        population_BEICompleted += 1
                    End If
                Catch : End Try


                ' ---------- Invalid dates / missed tasks (every task) ----------
                Try

                    ' The missed-task population is the same set as the BEI denominator: tasks
                    ' baselined to finish by the status date.
                    If IsRealDate(tsk.BaselineFinish) AndAlso CDate(tsk.BaselineFinish) <= statusdate Then

                        ' Missed task: finished after the baseline finish date
                        population_missedtasks += 1
                        Dim blfin As DateTime = CDate(tsk.BaselineFinish)

                        ' A finished task is a miss only if it finished later than its baseline.
                        ' For example, a baseline of 10 Mar and an actual of 12 Mar is a miss; an
                        ' actual of 9 Mar is not.
                        If IsRealDate(tsk.ActualFinish) Then
                            If CDate(tsk.ActualFinish) > blfin Then
                                badMissedTasks += 1
                                AddDetail(resultmissedtasks, TaskLabel(tsk) & "  (finished " & Format(CDate(tsk.ActualFinish), "dd MMM") & " vs baseline " & Format(blfin, "dd MMM") & ")")
                            End If
                        Else
                            ' A task due by its baseline but with no actual finish is always a
                            ' miss; its detail line shows the forecast finish when one is
                            ' readable.
                            badMissedTasks += 1
                            Dim fscomment As String = "not finished"
                            If IsRealDate(tsk.Finish) Then fscomment = "unfinished, forecast " & Format(CDate(tsk.Finish), "dd MMM")
                            AddDetail(resultmissedtasks, TaskLabel(tsk) & "  (" & fscomment & " vs baseline " & Format(blfin, "dd MMM") & ")")
                        End If
                    End If

                Catch : End Try


                Try

                    ' Invalid dates detection
                    If Not IsRealDate(tsk.ActualFinish) OrElse CDate(tsk.ActualFinish) > statusdate Then

                        ' The population is every task not actually finished by the status date. A
                        ' task finished on or before it cannot carry an invalid date, so it is
                        ' left out.
                        population_results += 1

                        Dim comment As String = ""

                        ' The branches are tested in order, and only the first match is reported,
                        ' so each task adds at most one offender. For example, a 0% task with a
                        ' start before the status date is reported as unstarted even if its finish
                        ' is also in the past.
                        If IsRealDate(tsk.Start) AndAlso CDate(tsk.Start) < statusdate AndAlso percentcomplete <= 0 Then
                            comment = "unstarted, start " & Format(CDate(tsk.Start), "dd MMM") & " before status"
                        ElseIf IsRealDate(tsk.Finish) AndAlso CDate(tsk.Finish) < statusdate Then
                            comment = "incomplete, finish " & Format(CDate(tsk.Finish), "dd MMM") & " before status"
                        ElseIf IsRealDate(tsk.ActualStart) AndAlso CDate(tsk.ActualStart) > statusdate Then
                            comment = "actual start " & Format(CDate(tsk.ActualStart), "dd MMM") & " after status"
                        ElseIf IsRealDate(tsk.ActualFinish) AndAlso CDate(tsk.ActualFinish) > statusdate Then
                            comment = "actual finish " & Format(CDate(tsk.ActualFinish), "dd MMM") & " after status"
                        End If

                        ' Tasks in the population with no matching condition add to the population
                        ' but not to the offender count.
                        If Len(comment) > 0 Then
                            badInvalidDates += 1
                            AddDetail(resultinvaliddates, TaskLabel(tsk) & "  (" & comment & ")")
                        End If

                    End If

                Catch : End Try


                ' ---------- remaining tests measure incomplete tasks only ----------
                If Not taskcomplete Then

                    ' From here on, each test uses the incomplete-task count as its population,
                    ' except the resources test, which keeps its own narrower count.
                    population_incomplete += 1

                    ' Logic: a task open at either end. The missing end is reported.
                    Try
                        ' The Predecessors and Successors text fields are checked for being empty;
                        ' the links they list are not inspected.
                        Dim haspred As Boolean = (Len(Trim(tsk.Predecessors)) > 0)
                        Dim hassucc As Boolean = (Len(Trim(tsk.Successors)) > 0)

                        ' A task missing either end is one offender, not two. The label then shows
                        ' which end is missing, or both.
                        If Not haspred Or Not hassucc Then

                            badLogic += 1

                            Dim detail As String = "no predecessor and successor"
                            If haspred And Not hassucc Then detail = "no successor"
                            If hassucc And Not haspred Then detail = "no predecessor"

                            AddDetail(resultlogic, TaskLabel(tsk) & "  (" & detail & ")")
                        End If
                    Catch : End Try


                    ' Hard constraints: Must Start On, Must Finish On, Start No Later Than,
                    ' Finish No Later Than. (As Late As Possible is reported as a count only.)
                    Try
                        ' An unreadable constraint type becomes 0, which matches none of the hard
                        ' codes.
                        Dim ct As Integer = SafeInt(tsk.ConstraintType, 0)
                        If ct = CON_MSO Or ct = CON_MFO Or ct = CON_SNLT Or ct = CON_FNLT Then
                            badConstraint += 1
                            AddDetail(resultconstraint, TaskLabel(tsk) & "  (" & ConstraintName(ct) & ")")
                        End If
                        ' Code 1 is counted separately so that test 5's note can report it without
                        ' adding it to the offenders.
                        If ct = 1 Then badCNLATs += 1
                    Catch : End Try


                    ' High float: total slack above DcmaHighFloatDays (working days). Negative float.
                    Try
                        ' Total slack is converted from minutes to working days. A task with a
                        ' negative value is checked against both the high-float and the
                        ' negative-float tests but can only match one of them.
                        Dim floatdays As Double = MinutesToDays(SafeDouble(tsk.TotalSlack))
                        If floatdays > DcmaHighFloatDays Then
                            badHighFloat += 1
                            AddDetail(resulthighfloat, TaskLabel(tsk) & "  (" & Format(floatdays, "0") & "d float)")
                        End If
                        ' Any slack below zero counts as an offender, even a fraction of a day;
                        ' the label rounds it with format "0", so a small negative value may
                        ' display as "0d" or "-0d".
                        If floatdays < 0 Then
                            badNegativeFloat += 1
                            AddDetail(resultnegativefloat, TaskLabel(tsk) & "  (" & Format(floatdays, "0") & "d float)")
                        End If
                    Catch : End Try


                    ' High duration: duration above DcmaHighDurationDays (working days). Milestones are skipped.
                    Try
                        ' Milestones are left out of the high-duration check, but they are still
                        ' part of this test's population.
                        If Not milestone Then
                            Dim duration As Double = MinutesToDays(SafeDouble(tsk.Duration))
                            If duration > DcmaHighDurationDays Then
                                badHighDuration += 1
                                AddDetail(resulthighduration, TaskLabel(tsk) & "  (" & Format(duration, "0") & "d)")
                            End If
                        End If
                    Catch : End Try


                    ' Resources: incomplete work-bearing task with no resource assigned.
                    Try
                        ' Only incomplete non-milestone tasks with a positive duration form the
                        ' resources population. For example, 20 such tasks with 2 having empty
                        ' ResourceNames gives 2/20, which fails because the threshold is zero.
                        If Not milestone AndAlso MinutesToDays(SafeDouble(tsk.Duration)) > 0 Then
                            population_resources += 1
                            If Len(Trim(tsk.ResourceNames)) = 0 Then
                                badResources += 1
                                AddDetail(resultresources, TaskLabel(tsk))
                            End If
                        End If
                    Catch : End Try

                End If

            End If

        Next tsk


        ' ------------------------------------------------------------------ 
        ' 3. Relationship tests: one pass over every task's dependencies.
        ' ------------------------------------------------------------------

        Try
            ' Second pass, counting relationships. Summary and inactive tasks are skipped;
            ' external tasks are not filtered out in this pass.
            For Each tsk In collectionOfTasks

                If tsk IsNot Nothing Then

                    Try
                        If tsk.Summary Then Continue For
                        If tsk.Active = False Then Continue For
                    Catch
                        Continue For
                    End Try

                    Try
                        ' TaskDependencies holds a task's links in both directions, so each link
                        ' would be seen from both its ends.
                        For Each taskdependency As MSProject.TaskDependency In tsk.TaskDependencies

                            ' A link is counted only when seen from its successor (To), so each
                            ' relationship is counted once.
                            If taskdependency.To IsNot Nothing AndAlso
                               taskdependency.From IsNot Nothing AndAlso
                               taskdependency.To.UniqueID = tsk.UniqueID Then

                                population_relationships += 1

                                Dim lag As Double = SafeDouble(taskdependency.Lag)
                                ' Lag types 19 and 20 are treated as percentage lags: their Lag
                                ' value is used as a percentage, not converted from minutes. The
                                ' fallback 7 is not one of those codes, so an unreadable type goes
                                ' through the minutes conversion.
                                Dim lagtype As Integer = SafeInt(taskdependency.LagType, 7)
                                Dim islagpct As Boolean = (lagtype = 19 OrElse lagtype = 20)
                                ' Only the sign of the lag decides whether it is a lead or a lag,
                                ' so percentage and time lags are classified the same way.
                                Dim lagdays As Double = If(islagpct, lag, MinutesToDays(lag))
                                Dim lagtext As String = If(islagpct, Format(lag, "0") & "%", Format(lagdays, "0") & "d")
                                ' An unreadable link type falls back to FS, so that link counts
                                ' toward the FS share.
                                Dim linktype As Integer = SafeInt(taskdependency.Type, LINK_FS)
                                ' The predecessor side uses the full label with its UniqueID; the
                                ' successor side shows only the name.
                                Dim linktext As String = TaskLabel(taskdependency.From) & " -> " & Trim(tsk.Name)

                                ' A link with zero lag is neither a lead nor a lag; only strictly
                                ' negative or positive values count.
                                If lagdays < 0 Then
                                    badLeaders += 1
                                    AddDetail(resultleaders, linktext & "  (lag " & lagtext & ")")
                                End If
                                If lagdays > 0 Then
                                    badLaggers += 1
                                    AddDetail(resultlaggers, linktext & "  (lag +" & lagtext & ")")
                                End If
                                ' badFS counts the FS links that pass the test, and only the
                                ' non-FS links get a detail line. That is why test 4 later sets
                                ' Offenders to the population minus this count.
                                If linktype = LINK_FS Then
                                    badFS += 1
                                Else
                                    AddDetail(resultfs, linktext & "  (" & LinkName(linktype) & ")")
                                End If

                            End If

                        Next taskdependency
                    Catch : End Try

                End If
            Next tsk
        Catch ex As Exception
        End Try


        ' ------------------------------------------------------------------ 
        ' 4. Build the result and the fourteen tests.
        ' ------------------------------------------------------------------

        a.TasksConsidered = population_tasks
        ' These totals go on the result for reference; the scorecard rows do not use them.
        a.IncompleteConsidered = population_incomplete
        a.RelationshipCount = population_relationships
        a.TasksWithoutBaseline = population_nobaseline

        ' The note is attached only to test 9, the test most affected by which status date was
        ' used.
        Dim nostatusdatemsg As String = ""
        If Not a.HasStatusDate Then
            nostatusdatemsg = "no status date set on the project; today's date used"
        End If

        ' Tests 1 to 11 are added in number order, and the scorecard writes rows in list order, so
        ' tests 12 to 14 must be added after these.
        AddTest(a, 1, "Logic", badLogic, population_incomplete, "<= 5%", (Pct(badLogic, population_incomplete) <= DcmaPercentThreshold), "incomplete tasks missing a predecessor and/or successor", resultlogic)
        ' Leads must be exactly zero; a single negative-lag link in any population fails the test.
        AddTest(a, 2, "Leads (negative lag)", badLeaders, population_relationships, "0%", (badLeaders = 0), "", resultleaders)
        AddTest(a, 3, "Lags", badLaggers, population_relationships, "<= 5%", (Pct(badLaggers, population_relationships) <= DcmaPercentThreshold), "", resultlaggers)
        ' Here Hits is the FS count, so Value is the FS share. For example, 171 FS links out of
        ' 180 gives 95.0%, which passes against 90%; Offenders becomes the 9 non-FS links listed
        ' in the details.
        AddTest(a, 4, "Relationship types (FS)", badFS, population_relationships, ">= 90% FS", (Pct(badFS, population_relationships) >= DcmaRelationshipFSTarget), "percentage shown is FS share, not a defect rate", resultfs).Offenders = population_relationships - badFS
        ' As Late As Possible tasks appear only as a note text, built only when at least one was
        ' counted.
        AddTest(a, 5, "Hard constraints", badConstraint, population_incomplete, "<= 5%", (Pct(badConstraint, population_incomplete) <= DcmaPercentThreshold), IIf(badCNLATs > 0, CStr(badCNLATs) & " As Late As Possible task(s) present, not counted here", ""), resultconstraint)
        AddTest(a, 6, "High float (> " & CStr(DcmaHighFloatDays) & "d)", badHighFloat, population_incomplete, "<= 5%", (Pct(badHighFloat, population_incomplete) <= DcmaPercentThreshold), "", resulthighfloat)
        AddTest(a, 7, "Negative float", badNegativeFloat, population_incomplete, "0%", (badNegativeFloat = 0), "", resultnegativefloat)
        AddTest(a, 8, "High duration (> " & CStr(DcmaHighDurationDays) & "d)", badHighDuration, population_incomplete, "<= 5%", (Pct(badHighDuration, population_incomplete) <= DcmaPercentThreshold), "", resulthighduration)
        ' The denominator is population_results, the tasks not actually finished by the status
        ' date, not the incomplete count.
        AddTest(a, 9, "Invalid dates", badInvalidDates, population_results, "0%", (badInvalidDates = 0), nostatusdatemsg, resultinvaliddates)
        AddTest(a, 10, "Resources", badResources, population_resources, "0%", (badResources = 0), "work-bearing incomplete tasks with no resource assigned", resultresources)
        ' The denominator is the tasks with a baseline finish due by the status date, so a
        ' schedule with no baseline gets NOT EVALUATED.
        AddTest(a, 11, "Missed tasks", badMissedTasks, population_missedtasks, "<= 5%", (Pct(badMissedTasks, population_missedtasks) <= DcmaPercentThreshold), "measured against tasks carrying a baseline finish", resultmissedtasks)

        ' 12. Critical path test - marked not evaluated. It requires a delay to be
        '    injected and the schedule recalculated, which a read-only report does not do.
        Dim cpt As New DcmaTest
        ' Built by hand instead of through AddTest, so it has no counts, no details and no value;
        ' TestValueText shows "-".
        cpt.Number = 12
        cpt.Name = "Critical path test"
        cpt.Threshold = "n/a"
        cpt.Status = "NOT EVALUATED"
        cpt.Note = "requires injecting a delay and recalculating; not possible from a read-only report"
        a.Tests.Add(cpt)

        ' 13. CPLI. Value = (path remaining work days + total float) / path remaining
        '    work days. Evaluated against a named milestone, or the program finish when none is named.
        Dim cpli As New DcmaTest
        ' CPLI is an index, so the scorecard formats its value as a decimal ratio, not a
        ' percentage.
        cpli.Number = 13
        cpli.Name = "CPLI"
        cpli.Threshold = ">= 0.95"
        cpli.IsIndex = True

        Try
            Dim targetfinish As DateTime = Date.MinValue
            Dim targetfloat As Double = 0
            Dim gotTarget As Boolean = False

            ' A named milestone is looked for only when a name is set. Matching ignores case and
            ' surrounding spaces, and the first non-summary task with a real finish wins.
            If Len(Trim(DcmaCpliMilestoneName)) > 0 Then
                Dim findname As String = LCase(Trim(DcmaCpliMilestoneName))
                Try
                    For Each tsk In collectionOfTasks
                        ' CBool on Summary is inside the outer Try, so a read failure stops the
                        ' search and the program finish is used instead.
                        If tsk IsNot Nothing AndAlso Not CBool(tsk.Summary) AndAlso LCase(Trim(tsk.Name)) = findname AndAlso IsRealDate(tsk.Finish) Then
                            targetfinish = CDate(tsk.Finish)
                            targetfloat = MinutesToDays(SafeDouble(tsk.TotalSlack))
                            gotTarget = True
                            a.CpliBasis = "milestone '" & Trim(tsk.Name) & "'"
                            Exit For
                        End If
                    Next tsk
                Catch
                End Try
                ' The basis text records that the named milestone was not found, and the code then
                ' falls through to the program finish.
                If Not gotTarget Then
                    a.CpliBasis = "milestone '" & Trim(DcmaCpliMilestoneName) & "' not found; used program finish"
                End If
            End If

            ' Fallback target: the project finish date, with its float taken from the first
            ' incomplete, non-summary task that finishes exactly on it.
            If Not gotTarget Then
                Try
                    ' If this conversion throws, gotTarget stays False and CPLI is later reported
                    ' as unable to determine a target.
                    targetfinish = CDate(ObjProject.ProjectFinish)
                    gotTarget = True
                    If Len(a.CpliBasis) = 0 Then a.CpliBasis = "program finish"
                    For Each tsk In collectionOfTasks
                        ' If no incomplete task finishes on that exact date, the target float
                        ' stays 0, and the index comes out as exactly 1.00.
                        If tsk IsNot Nothing AndAlso Not CBool(tsk.Summary) AndAlso SafeDouble(tsk.PercentComplete) < 100 AndAlso IsRealDate(tsk.Finish) AndAlso CDate(tsk.Finish) = targetfinish Then
                            targetfloat = MinutesToDays(SafeDouble(tsk.TotalSlack))
                            Exit For
                        End If
                    Next tsk
                Catch
                End Try
            End If

            Dim pathdays As Double = 0
            If gotTarget Then
                Try
                    ' Application.DateDifference returns the working minutes between the two
                    ' dates, which are then turned into working days.
                    pathdays = MinutesToDays(SafeDouble(ObjProject.Application.DateDifference(statusdate, targetfinish)))
                Catch
                    ' If DateDifference fails, the calendar-day gap is scaled by 5/7. For example,
                    ' 14 calendar days gives 10 working days.
                    pathdays = DateDiff(DateInterval.Day, statusdate, targetfinish, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) * (5.0 / 7.0)
                End Try
            End If

            ' For example, a 40-day path with -4 days of float gives (40 - 4) / 40 = 0.90, which
            ' fails against 0.95; positive float lifts the index above 1.
            If gotTarget AndAlso pathdays > 0 Then
                cpli.Value = (pathdays + targetfloat) / pathdays
                cpli.Status = IIf(cpli.Value >= DcmaIndexThreshold, "PASS", "FAIL")
                cpli.Note = a.CpliBasis & ": path " & Format(pathdays, "0") & "d, total float " & Format(targetfloat, "0") & "d"
            Else
                cpli.Status = "NOT EVALUATED"
                ' A target on or before the status date gives a zero or negative path, and the
                ' index would have no meaning, so the test is marked not evaluated.
                cpli.Note = IIf(gotTarget, "target finish is not after the status date", "could not determine a target finish")
            End If
        Catch
            ' Reached only if an exception escapes the inner Try blocks while reading the target;
            ' the test is still added below.
            cpli.Status = "NOT EVALUATED"
            cpli.Note = "could not read the target finish date"
        End Try

        a.Tests.Add(cpli)


        ' 14. BEI from baselined tasks' due/completion dates. Tasks carrying no baseline are excluded
        '    and their count is shown as a caveat.
        Dim bei As New DcmaTest
        bei.Number = 14
        bei.Name = "BEI"
        bei.Threshold = ">= 0.95"
        bei.IsIndex = True
        ' Hits and Population are filled in so TestCountText shows "completed/due" on the
        ' scorecard.
        bei.Hits = population_BEICompleted
        bei.Population = population_BEIAvailable
        ' For example, 18 completed against 20 due gives 0.90, which fails. The numerator counts
        ' every finish by the status date, so the index can be above 1.
        If population_BEIAvailable > 0 Then
            bei.Value = population_BEICompleted / population_BEIAvailable
            bei.Status = IIf(bei.Value >= DcmaIndexThreshold, "PASS", "FAIL")
            bei.Note = population_BEICompleted & " completed against " & population_BEIAvailable & " baselined due by the status date"
            ' Tasks with no baseline are only reported in the note, never added to the
            ' denominator.
            If population_nobaseline > 0 Then bei.Note = bei.Note & "; " & population_nobaseline & " task(s) carry no baseline and are excluded (BEI reads optimistically)"
        Else
            bei.Status = "NOT EVALUATED"
            bei.Note = "no tasks carry a baseline finish on or before the status date"
        End If
        a.Tests.Add(bei)

        ' The summary counts are taken after all fourteen tests are in, so any status other than
        ' PASS or FAIL counts as not evaluated.
        For Each t As DcmaTest In a.Tests
            Select Case t.Status
                Case "PASS" : a.Passed += 1
                Case "FAIL" : a.Failed += 1
                Case Else : a.NotEvaluated += 1
            End Select
        Next

        Return a

    End Function


    ' ------------------------------------------------------------------------------------------
    ' Assessment of a Primavera Project (P6) XML export. The same fourteen tests, the same thresholds
    ' and the same pass/fail logic as the MS Project assessment above - driven from the P6 XML reader
    ' in MPCP6Xml. Only the data source differs. With no data date, today is used. Missed tasks and
    ' BEI are reported as Not Evaluated because they need a baseline, which the export does not
    ' provide; the critical path test needs a recalculation with an injected delay.
    ' ------------------------------------------------------------------------------------------

    Private Function P6TaskLabel(ByVal a As MPCP6Xml.P6Activity) As String

        ' Trim removes the two spaces of padding when Id or Name is empty.
        Return Trim(a.Id & "  " & a.Name)

    End Function

    ''' <summary>
    ''' Turns a calendar span into working days by a flat 5/7 factor, ignoring the project's
    ''' calendars. For example, from 1 to 8 of a month is 7 days, giving 5 working days.
    ''' </summary>
    Private Function P6WorkDays(ByVal fromD As DateTime, ByVal toD As DateTime) As Double

        ' The result keeps its sign, so a late finish before the early finish gives negative
        ' float.
        Return (toD - fromD).TotalDays * (5.0 / 7.0)

    End Function

    ''' <summary>
    ''' P6 constraint names are compared without case or spaces, so "Mandatory Start" and
    ''' "MandatoryStart" both match. Only these four values count as hard.
    ''' </summary>
    Private Function P6IsHardConstraint(ByVal ct As String) As Boolean

        Dim c As String = LCase(Replace(Trim(ct), " ", ""))

        If c = "mandatorystart" OrElse c = "mandatoryfinish" OrElse
           c = "startonorbefore" OrElse c = "finishonorbefore" Then Return True

        Return False

    End Function

    ''' <summary>
    ''' The P6 assessment follows the same counting and test order as the MS Project version, but
    ''' takes the project and the CPLI target from the activity dates, and adds tests 11 and 14 as
    ''' not evaluated. A Nothing project gives an empty assessment.
    ''' </summary>
    Public Function RunDcmaAssessmentP6(ByVal p As MPCP6Xml.P6Project) As DcmaAssessment

        Dim a As New DcmaAssessment
        MPCWizMain.FNname = "RunDcmaAssessmentP6"

        ' The empty result has no tests and zero counts.
        If p Is Nothing Then Return a

        a.ProjectName = p.ProjectName

        ' status date
        Dim statusdate As DateTime
        ' With no data date, today replaces it, and HasStatusDate records that for test 9's note
        ' and the scorecard title.
        If p.HasDataDate Then
            statusdate = p.DataDate
            a.HasStatusDate = True
        Else
            statusdate = Now.Date
            a.HasStatusDate = False
        End If
        a.StatusDate = statusdate

        ' counts
        Dim badLogic As Integer = 0
        Dim badConstraint As Integer = 0
        Dim badCNLATs As Integer = 0
        Dim badHighFloat As Integer = 0
        Dim badNegativeFloat As Integer = 0
        Dim badHighDuration As Integer = 0
        Dim badInvalidDates As Integer = 0
        Dim badResources As Integer = 0

        ' Every activity counts toward TasksConsidered here; this export path does not skip
        ' summaries or inactive items.
        Dim total_activities As Integer = 0
        Dim population_incomplete As Integer = 0
        Dim population_results As Integer = 0
        Dim population_resources As Integer = 0

        ' Project dates are derived from the activity dates.
        Dim minStart As DateTime = Date.MaxValue
        ' These start at the opposite extremes so the first real date replaces each one. If no
        ' activity has a date, they never cross, and project dates are not set.
        Dim maxFinish As DateTime = Date.MinValue

        Dim resultlogic As New List(Of String)
        Dim resultconstraint As New List(Of String)
        Dim resulthighfloat As New List(Of String)
        Dim resultnegativefloat As New List(Of String)
        Dim resulthighduration As New List(Of String)
        Dim resultinvaliddates As New List(Of String)
        Dim resultresources As New List(Of String)

        ' Deriving the program finish for CPLI: the latest finishing incomplete activity, with its
        ' total float from Late Finish - Early Finish (working days).
        Dim cpliFinish As DateTime = Date.MinValue
        Dim cpliTotalFloat As Double = 0
        Dim cpliSet As Boolean = False

        ' ------------------------------------------------------------------ 
        ' One pass over every activity
        ' ------------------------------------------------------------------
        For Each act As MPCP6Xml.P6Activity In p.Activities

            total_activities += 1

            ' Milestones and completion are found by substring match on the type and status text;
            ' PercentComplete at or above 1 also counts as complete.
            Dim ismilestone As Boolean = InStr(LCase(act.Type), "milestone") > 0
            ' The MSP path uses 100 as complete, while this one uses 1, so the two paths read the
            ' percentage on different scales.
            Dim iscomplete As Boolean = (InStr(LCase(act.Status), "complet") > 0) OrElse (act.PercentComplete >= 1)

            Dim finishdate As DateTime
            Dim startdate As DateTime
            ' The helpers report whether a usable date was found and return it through the ByRef
            ' argument; the date is used only when the helper returns True.
            Dim hasfinish As Boolean = MPCP6Xml.P6RowBestFinish(act, finishdate)
            Dim hasstart As Boolean = MPCP6Xml.P6RowBestStart(act, startdate)
            ' Start and finish extremes are taken from every activity, complete or not, to form
            ' the project span.
            If hasstart AndAlso startdate < minStart Then minStart = startdate
            If hasfinish AndAlso finishdate > maxFinish Then maxFinish = finishdate

            ' ---------- invalid dates (every activity) ----------
            If Not act.HasActualFinish OrElse act.ActualFinish > statusdate Then
                ' The population is activities not actually finished by the data date, as in the
                ' MSP path.
                population_results += 1
                Dim comment As String = ""
                ' Only the first matching branch is reported. The past-finish check also needs the
                ' activity to be incomplete, because the best finish here may be a planned date.
                If act.PercentComplete <= 0 AndAlso hasstart AndAlso startdate < statusdate Then
                    comment = "unstarted, start " & Format(startdate, "dd MMM") & " before data date"
                ElseIf hasfinish AndAlso finishdate < statusdate AndAlso Not iscomplete Then
                    comment = "incomplete, finish " & Format(finishdate, "dd MMM") & " before data date"
                ElseIf act.HasActualStart AndAlso act.ActualStart > statusdate Then
                    comment = "actual start " & Format(act.ActualStart, "dd MMM") & " after data date"
                ElseIf act.HasActualFinish AndAlso act.ActualFinish > statusdate Then
                    comment = "actual finish " & Format(act.ActualFinish, "dd MMM") & " after data date"
                End If
                If Len(comment) > 0 Then
                    badInvalidDates += 1
                    AddDetail(resultinvaliddates, P6TaskLabel(act) & "  (" & comment & ")")
                End If
            End If

            ' ---------- incomplete activities only ----------
            If Not iscomplete Then

                population_incomplete += 1

                ' Logic
                Dim haspred As Boolean = (act.PredecessorObjectIds.Count > 0)
                Dim hassucc As Boolean = act.HasSuccessor   ' flagged by the relationship reader
                ' Predecessors come from the activity's list of predecessor ids, and successors
                ' from a flag; a missing end on either side is one offender.
                If Not haspred Or Not hassucc Then
                    badLogic += 1
                    Dim detail As String = "no predecessor and successor"
                    If haspred And Not hassucc Then detail = "no successor"
                    If hassucc And Not haspred Then detail = "no predecessor"
                    AddDetail(resultlogic, P6TaskLabel(act) & "  (" & detail & ")")
                End If

                ' Hard constraints
                If P6IsHardConstraint(act.PrimaryConstraintType) Then
                    ' A hard constraint gets a detail line, while As Late As Possible is only
                    ' counted for the note; the ElseIf means no activity is counted as both.
                    badConstraint += 1
                    AddDetail(resultconstraint, P6TaskLabel(act) & "  (" & Trim(act.PrimaryConstraintType) & ")")
                ElseIf LCase(Replace(Trim(act.PrimaryConstraintType), " ", "")) = "aslateaspossible" Then
                    badCNLATs += 1
                End If

                ' High float / Negative float
                If act.HasRemLateFinish AndAlso act.HasRemEarlyFinish Then
                    ' Float here is the gap from remaining early finish to remaining late finish
                    ' in working days, and it is used only when both dates exist.
                    Dim floatdays As Double = P6WorkDays(act.RemainingEarlyFinish, act.RemainingLateFinish)
                    If floatdays > DcmaHighFloatDays Then
                        badHighFloat += 1
                        AddDetail(resulthighfloat, P6TaskLabel(act) & "  (" & Format(floatdays, "0") & "d float)")
                    End If
                    If floatdays < 0 Then
                        badNegativeFloat += 1
                        AddDetail(resultnegativefloat, P6TaskLabel(act) & "  (" & Format(floatdays, "0") & "d float)")
                    End If
                End If

                ' High duration - the export's durations are in hours -> working days.
                If Not ismilestone Then
                    ' A positive at-completion duration is used first, otherwise the planned one,
                    ' and hours are divided by 8. For example, 400 hours becomes 50 days, which is
                    ' over 44.
                    Dim durdays As Double = CDbl(IIf(act.AtCompletionDuration > 0, act.AtCompletionDuration, act.PlannedDuration)) / 8.0
                    If durdays > DcmaHighDurationDays Then
                        badHighDuration += 1
                        AddDetail(resulthighduration, P6TaskLabel(act) & "  (" & Format(durdays, "0") & "d)")
                    End If
                End If

                ' Resources
                Dim dur As Double = IIf(act.AtCompletionDuration > 0, act.AtCompletionDuration, act.PlannedDuration)
                ' The same duration choice decides whether the activity carries work and joins the
                ' resources population.
                If Not ismilestone AndAlso dur > 0 Then
                    population_resources += 1
                    If Not act.HasResource Then
                        badResources += 1
                        AddDetail(resultresources, P6TaskLabel(act))
                    End If
                End If

                ' candidate program-finish driver (the latest forecast finish) and its total float
                If hasfinish AndAlso finishdate > cpliFinish Then
                    ' The target is the latest finishing incomplete activity. A later activity
                    ' replaces it only when its finish is strictly greater, so among ties the
                    ' first one keeps its float.
                    cpliFinish = finishdate
                    cpliSet = True
                    If act.HasRemLateFinish AndAlso act.HasRemEarlyFinish Then
                        cpliTotalFloat = P6WorkDays(act.RemainingEarlyFinish, act.RemainingLateFinish)
                    Else
                        cpliTotalFloat = 0
                    End If
                End If

            End If

        Next act

        ' ------------------------------------------------------------------ 
        ' Relationship tests: one pass over every relationship in the export.
        ' ------------------------------------------------------------------
        Dim population_relationships As Integer = p.Relationships.Count
        ' Every relationship in the export is counted, with no filtering by activity state, so the
        ' population equals the list size.
        Dim badLeaders As Integer = 0
        Dim badLaggers As Integer = 0
        Dim badFS As Integer = 0
        Dim resultleaders As New List(Of String)
        Dim resultlaggers As New List(Of String)
        Dim resultfs As New List(Of String)
        For Each rel As MPCP6Xml.P6Relationship In p.Relationships
            ' Lag hours become days at 8 hours per day; the sign alone decides lead or lag, and
            ' zero lag is neither.
            Dim lagdays As Double = rel.LagHours / 8.0
            ' Links are labelled by object ids, not by activity names.
            Dim linktext As String = rel.PredecessorObjectId & " -> " & rel.SuccessorObjectId
            If lagdays < 0 Then
                badLeaders += 1
                AddDetail(resultleaders, linktext & "  (lag " & Format(lagdays, "0.#") & "d)")
            End If
            If lagdays > 0 Then
                badLaggers += 1
                AddDetail(resultlaggers, linktext & "  (lag +" & Format(lagdays, "0.#") & "d)")
            End If
            ' As in the MSP path, badFS counts finish-to-start links, and only other types get a
            ' detail line showing the type text as it appears in the export.
            If LCase(Replace(Trim(rel.Type), " ", "")) = "finishtostart" Then
                badFS += 1
            Else
                AddDetail(resultfs, linktext & "  (" & rel.Type & ")")
            End If
        Next rel


        ' ------------------------------------------------------------------ 
        ' Build the result and the fourteen tests.
        ' ------------------------------------------------------------------
        a.TasksConsidered = total_activities
        a.IncompleteConsidered = population_incomplete
        a.RelationshipCount = population_relationships
        ' Project dates are set only when the derived span is positive.
        If maxFinish > minStart Then
            a.ProjectStart = minStart
            a.ProjectFinish = maxFinish
            a.HasProjectDates = True
        End If

        AddTest(a, 1, "Logic", badLogic, population_incomplete, "<= 5%", (Pct(badLogic, population_incomplete) <= DcmaPercentThreshold), "incomplete activities missing a predecessor and/or successor", resultlogic)
        AddTest(a, 2, "Leads (negative lag)", badLeaders, population_relationships, "0%", (badLeaders = 0), "", resultleaders)
        AddTest(a, 3, "Lags", badLaggers, population_relationships, "<= 5%", (Pct(badLaggers, population_relationships) <= DcmaPercentThreshold), "", resultlaggers)
        ' As in the MSP path, Hits is the FS count, so Value is the FS share and Offenders is the
        ' number of non-FS links.
        AddTest(a, 4, "Relationship types (FS)", badFS, population_relationships, ">= 90% FS", (Pct(badFS, population_relationships) >= DcmaRelationshipFSTarget), "percentage shown is FS share, not a defect rate", resultfs).Offenders = population_relationships - badFS
        AddTest(a, 5, "Hard constraints", badConstraint, population_incomplete, "<= 5%", (Pct(badConstraint, population_incomplete) <= DcmaPercentThreshold), IIf(badCNLATs > 0, CStr(badCNLATs) & " As Late As Possible activity(ies) present, not counted here", ""), resultconstraint)
        AddTest(a, 6, "High float (> " & CStr(DcmaHighFloatDays) & "d)", badHighFloat, population_incomplete, "<= 5%", (Pct(badHighFloat, population_incomplete) <= DcmaPercentThreshold), "float derived from late minus early finish", resulthighfloat)
        AddTest(a, 7, "Negative float", badNegativeFloat, population_incomplete, "0%", (badNegativeFloat = 0), "", resultnegativefloat)
        AddTest(a, 8, "High duration (> " & CStr(DcmaHighDurationDays) & "d)", badHighDuration, population_incomplete, "<= 5%", (Pct(badHighDuration, population_incomplete) <= DcmaPercentThreshold), "", resulthighduration)
        ' The data-date note is built inline here, where the MSP path builds it beforehand.
        AddTest(a, 9, "Invalid dates", badInvalidDates, population_results, "0%", (badInvalidDates = 0), IIf(a.HasStatusDate, "", "no data date on the project; today used"), resultinvaliddates)
        AddTest(a, 10, "Resources", badResources, population_resources, "0%", (badResources = 0), "work-bearing incomplete activities with no resource assigned", resultresources)

        ' 11. Missed tasks - the export carries no baseline to measure against
        Dim mt As New DcmaTest
        ' Added directly, not through AddTest, so it has no population and its count cell stays
        ' blank.
        mt.Number = 11 : mt.Name = "Missed tasks" : mt.Threshold = "<= 5%" : mt.Status = "NOT EVALUATED"
        mt.Note = "no baseline in the P6 export to measure missed finishes against"
        a.Tests.Add(mt)

        ' 12. Critical path test - needs a delay and a recalc
        Dim cpt As New DcmaTest
        cpt.Number = 12 : cpt.Name = "Critical path test" : cpt.Threshold = "n/a"
        cpt.Status = "NOT EVALUATED"
        cpt.Note = "requires injecting a delay and recalculating; not possible from a read-only export"
        a.Tests.Add(cpt)

        ' 13. CPLI = (path remaining work days + total float) / path remaining work days, against
        '    the latest finishing incomplete activity (a derived program finish) as the target.
        Dim cpli As New DcmaTest : cpli.Number = 13 : cpli.Name = "CPLI" : cpli.Threshold = ">= 0.95" : cpli.IsIndex = True
        ' cpliSet is True only when at least one incomplete activity had a usable finish.
        If cpliSet Then
            ' The path length uses the same 5/7 calendar scaling as the float, so both are in the
            ' same units. For example, 70 calendar days gives 50 path days; with -5 days float
            ' that is 45 / 50 = 0.90.
            Dim pathdays As Double = P6WorkDays(statusdate, cpliFinish)
            If pathdays > 0 Then
                cpli.Value = (pathdays + cpliTotalFloat) / pathdays
                cpli.Status = IIf(cpli.Value >= DcmaIndexThreshold, "PASS", "FAIL")
                a.CpliBasis = "program finish"
                cpli.Note = "program finish: path " & Format(pathdays, "0") & "d, total float " & Format(cpliTotalFloat, "0") & "d"
            Else
                cpli.Status = "NOT EVALUATED" : cpli.Note = "program finish is not after the data date"
            End If
        Else
            cpli.Status = "NOT EVALUATED" : cpli.Note = "could not determine a program finish"
        End If
        a.Tests.Add(cpli)

        ' 14. BEI = tasks completed against baselined tasks due. Baseline-dependent; not available.
        Dim bei As New DcmaTest
        bei.Number = 14 : bei.Name = "BEI" : bei.Threshold = ">= 0.95" : bei.IsIndex = True
        bei.Status = "NOT EVALUATED"
        bei.Note = "no baseline in the P6 export to compute the Baseline Execution Index"
        a.Tests.Add(bei)

        ' Same tally as the MSP path: anything that is not PASS or FAIL counts as not evaluated.
        For Each t As DcmaTest In a.Tests
            Select Case t.Status
                Case "PASS" : a.Passed += 1
                Case "FAIL" : a.Failed += 1
                Case Else : a.NotEvaluated += 1
            End Select
        Next
        Return a

    End Function


    ' Assessment and scorecard for a P6 export.

    Public Sub BuildDcmaScorecardFromP6(ByVal p As MPCP6Xml.P6Project, ByVal milestonesobject As Object)
        ' The P6 assessment must run before output; a Nothing project still produces a scorecard
        ' with no test rows.
        PutOutDcmaScorecard(RunDcmaAssessmentP6(p), milestonesobject)
    End Sub


    ' ------------------------------------------------------------------------------------------
    ' Write the assessment to the milestones sheet and format it. Runs separately
    ' from the metrics calculation and is driven from the structured result above.
    '
    ' The template supplies the layout; this code writes one row per test, fills the five test
    ' columns and adds the detail rows under each test. Status colors encode the pass/fail result.
    ' ------------------------------------------------------------------------------------------

    Private Function TestValueText(ByVal t As DcmaTest) As String

        ' Index tests show two decimals, for example 0.93, and percentage tests show one decimal
        ' with a sign, for example 4.2%.
        If t.Status = "NOT EVALUATED" Then Return "-"
        If t.IsIndex Then Return Format(t.Value, "0.00")
        Return Format(t.Value, "0.0") & "%"

    End Function


    ''' <summary>
    ''' Shows hits over population, for example 3/60. Tests built without a population, such as
    ''' CPLI, show an empty cell.
    ''' </summary>
    Private Function TestCountText(ByVal t As DcmaTest) As String

        ' An empty cell for not-evaluated tests also hides a 0/0 population.
        If t.Status = "NOT EVALUATED" Then Return ""
        If t.Population > 0 Then Return CStr(t.Hits) & "/" & CStr(t.Population)
        Return ""

    End Function


    ''' <summary>
    ''' Pass rows get a light green fill and fail rows a light red one; every other status,
    ''' including NOT EVALUATED, gets grey.
    ''' </summary>
    Private Function StatusFill(ByVal status As String) As Integer

        Select Case status
            Case "PASS"
                Return RGB(198, 239, 206)
            Case "FAIL"
                Return RGB(255, 199, 206)
            Case Else
                Return RGB(222, 222, 222)
        End Select

    End Function


    ' Outline level for each test's detail rows.

    Private Function DetailOutlineLevel() As Integer

        ' Flat mode keeps detail rows at level 1 so nothing is collapsed beneath the headings.
        Return IIf(DcmaFlatDetails, 1, 2)

    End Function

    ''' <summary>
    ''' Clears the value, threshold, count and result cells of a detail row; errors are swallowed so
    ''' one bad cell does not stop the scorecard.
    ''' </summary>
    Private Sub BlankDataColumns(ByVal ObjMilestones As Object, ByVal row As Integer)
        ' A detail row carries only its text in the test column; the data columns are cleared.
        Try
            With ObjMilestones
                .putcell(row, COL_VALUE, "")
                .putcell(row, COL_THRESHOLD, "")
                .putcell(row, COL_COUNT, "")
                .putcell(row, COL_RESULT, "")
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Level 2 rows get only the 8-point regular font; level 1 adds the test-column size and style.
    ''' Failures are logged with the row number.
    ''' </summary>
    Private Sub FontRow(ByVal ObjMilestones As Object, ByVal row As Integer, ByVal level As Integer)
        ' Every row gets the regular font; test heading rows (level 1) get a larger, bold test column.
        Try
            With ObjMilestones
                .SetTaskLineFontHeight(row, 8)
                .SetTaskLineFontStyle(row, 0)
                If level = 1 Then
                    .SetCellProperty(row, COL_TEST, "FontSize", 11)
                    .SetCellProperty(row, COL_TEST, "FontStyle", 1)
                End If
            End With
        Catch ex As Exception
            MPCWizFns.Logerrormessage("E4 row " & row, "PutOutDcmaScorecard font")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same fill and a grey grid to the three indexes 0, 1 and 2 of a row on the
    ''' late-bound sheet; failures are ignored.
    ''' </summary>
    Private Sub ShadeRow(ByVal ObjMilestones As Object, ByVal row As Integer, ByVal fill As Integer)
        Try
            With ObjMilestones
                .settasklineshade(row, 0, fill)
                .settasklineshade(row, 1, fill)
                .settasklineshade(row, 2, fill)
                .settasklinegrid(row, 0, RGB(150, 150, 150), 0)
                .settasklinegrid(row, 1, RGB(150, 150, 150), 0)
                .settasklinegrid(row, 2, RGB(150, 150, 150), 0)
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes a finished assessment to the milestones sheet, which is late-bound, so every call is
    ''' resolved at run time. Rows are numbered from 1, and each test's detail rows follow its
    ''' heading directly.
    ''' </summary>
    Public Sub PutOutDcmaScorecard(ByVal a As DcmaAssessment, ByVal ObjMilestones As Object)

        ' Recorded on MPCWizMain as the current function name.
        MPCWizMain.FNname = "PutOutDcmaScorecard"

        With ObjMilestones

            Dim DcmaTemplatePath As String = ""

            ' Write on the DCMA scorecard template; the milestones sheet arrives with the template
            ' headers and footer already in place and only the test rows are new.
            Try
                ' Fixed-width column layout across every milestones sheet.
                .use20columns()

                ' The system folder comes from the sheet first, and from the registry setting when
                ' that value is under two characters; the template path is built by appending
                ' "msp\" straight onto it.
                Dim tmppath As String = ""
                Try
                    tmppath = .GetMilestonesSystemFolder
                Catch ex As Exception
                End Try
                If Len(Trim(tmppath)) < 2 Then tmppath = MPCWizMain.Getregistrysetting("sysfolder", "")
                DcmaTemplatePath = Trim(tmppath & "msp\" & DcmaTemplateName & ".mlr")

                .Activate()
                ' The template supplies headers and footer. DeleteAllTaskLines then clears any
                ' existing lines so row numbering starts at 1.
                .loadfile(DcmaTemplatePath)
                Try
                    .DeleteAllTaskLines()
                Catch
                End Try
            Catch ex As Exception
                ' A template failure is logged and shown in a message box, but writing goes on, so
                ' the rows land on whatever the sheet holds.
                MPCWizFns.Logerrormessage("E1", "PutOutDcmaScorecard template")
                Try
                    MsgBox("The DCMA scorecard template could not be loaded:" & vbCrLf & DcmaTemplatePath & vbCrLf & vbCrLf & ex.Message)
                Catch
                End Try
            End Try

            ' The project dates the assessment measured against.
            If a.HasProjectDates Then
                ' The date range is set only when the assessment produced a positive project span.
                Try
                    .setstartandenddates(MPCWizFns.FormatTheDateStringShort(ObjMilestones, a.ProjectStart), MPCWizFns.FormatTheDateStringShort(ObjMilestones, a.ProjectFinish))
                Catch ex As Exception
                    MPCWizFns.Logerrormessage("E1b", "PutOutDcmaScorecard dates")
                End Try
            End If

            ' The project name, the status date and the pass/fail summary set on the template.
            Try
                .settitle1("DCMA 14-Point Schedule Assessment - " & a.ProjectName)
                Dim progresstext As String = "Status " & Format(a.StatusDate, "dd MMM yyyy")
                ' The title shows the date used, marked as not set when today replaced a missing
                ' status date, then the pass, fail and not-evaluated counts.
                If Not a.HasStatusDate Then progresstext &= " (not set)"
                progresstext &= "     " & a.Passed & " pass   " & a.Failed & " fail   " & a.NotEvaluated & " not evaluated"
                .settitle2(progresstext)
            Catch ex As Exception
                MPCWizFns.Logerrormessage("E2", "PutOutDcmaScorecard title")
            End Try

            ' Detail rows are rolled up under their test headings after the loop, unless the flat
            ' option is set; flat detail rows are indented with spaces instead.
            Dim rollup As Boolean = DcmaRollUpOnBuild AndAlso Not DcmaFlatDetails
            ' Flat detail rows get five leading spaces; outlined rows rely on their outline level
            ' instead.
            Dim detailindent As String = IIf(DcmaFlatDetails, "     ", "")    ' 5 spaces to indent flat detail rows

            ' Row advances once per heading, once per detail line and once per overflow line, so
            ' at the end it holds the total number of written rows.
            Dim row As Integer = 0
            For Each test As DcmaTest In a.Tests
                Try
                    row += 1
                    ' The test column shows "number. name", for example "5. Hard constraints".
                    .putcell(row, COL_TEST, test.Number & ". " & test.Name)
                    .putcell(row, COL_VALUE, TestValueText(test))
                    .putcell(row, COL_THRESHOLD, test.Threshold)
                    .putcell(row, COL_COUNT, TestCountText(test))
                    .putcell(row, COL_RESULT, test.Status)
                    ' Shading comes before FontRow and refreshtask, so the refreshed line shows
                    ' both.
                    ShadeRow(ObjMilestones, row, StatusFill(test.Status))
                    FontRow(ObjMilestones, row, 1)
                    .refreshtask(row)
                    Try
                        ' Headings are at outline level 1 so the roll-up after the loop can
                        ' collapse their detail rows beneath them.
                        .setoutlinelevel(row, 1)
                    Catch
                    End Try

                    ' Details are written in the order the assessment found them; a test with an
                    ' empty list gets its heading only.
                    If test.Details IsNot Nothing AndAlso test.Details.Count > 0 Then
                        For Each detailline As String In test.Details
                            row += 1
                            .putcell(row, COL_TEST, detailindent & detailline)
                            BlankDataColumns(ObjMilestones, row)
                            ShadeRow(ObjMilestones, row, RGB(245, 245, 245))
                            FontRow(ObjMilestones, row, 2)
                            Try
                                .setoutlinelevel(row, DetailOutlineLevel())
                                .refreshtask(row)
                            Catch
                            End Try
                        Next detailline
                        ' An overflow line is added only when the list reached the cap and the
                        ' full count is larger. For example, 130 offenders with a cap of 100 gives
                        ' "... and 30 more".
                        If test.Details.Count >= DcmaMaxDetailRows AndAlso test.Offenders > test.Details.Count Then
                            row += 1
                            ' For test 4 the remainder is taken from the non-FS count set in
                            ' Offenders, not from Hits.
                            .putcell(row, COL_TEST, detailindent & "... and " & CStr(test.Offenders - test.Details.Count) & " more")
                            BlankDataColumns(ObjMilestones, row)
                            ShadeRow(ObjMilestones, row, RGB(245, 245, 245))
                            FontRow(ObjMilestones, row, 2)
                            Try
                                .setoutlinelevel(row, DetailOutlineLevel())
                                .refreshtask(row)
                            Catch
                            End Try
                        End If
                    End If

                Catch ex As Exception
                    MPCWizFns.Logerrormessage("E3 row " & test.Number, "PutOutDcmaScorecard")
                End Try

            Next test

            ' Collapses every row below outline level 1, leaving only the test headings visible.
            If rollup Then
                Try
                    .RollUpTaskLines(1)
                Catch ex As Exception
                End Try
            End If


            Try
                ' With roll-up, a page only needs room for one line per test; otherwise it needs
                ' every written row.
                Dim linesperpage As Integer = IIf(rollup, a.Tests.Count, row)
                ' The lines per page are set only for 1 to 60 lines, so a long flat listing keeps
                ' the template's setting.
                If linesperpage > 0 AndAlso linesperpage <= 60 Then .setlinesperpage(linesperpage)
            Catch ex As Exception
            End Try

            Try
                ' A final refresh redraws the sheet after all rows, outline levels and page
                ' settings have been applied.
                .refresh()
            Catch ex As Exception
            End Try

        End With

    End Sub


    ''' <summary>
    ''' One scored test as produced by the assessment and read by the scorecard writer. Status is
    ''' compared as exact text, so the three status strings must stay spelled as they are.
    ''' </summary>
    Public Class DcmaTest

        Public Number As Integer

        Public Name As String = ""

        Public Hits As Integer            ' count in the condition (incorrect) set for a percentage test
        Public Population As Integer      ' size of the population compared against
        Public Value As Double            ' percentage 0-100, or the index for CPLI and BEI

        Public IsIndex As Boolean         ' True for the CPLI and BEI indices

        Public Threshold As String = ""   ' the threshold the test was measured against
        Public Status As String = ""      ' PASS, FAIL or NOT EVALUATED
        Public Note As String = ""

        ''' <summary>
        ''' Starts as an empty list, so writers can read Count without a Nothing check unless a
        ''' caller sets it to Nothing.
        ''' </summary>
        Public Details As New List(Of String)

        Public Offenders As Integer       ' full count, which can exceed Details.Count when capped

    End Class


    ''' <summary>
    ''' Result of one assessment: tests in scorecard order plus the dates, counts and summary
    ''' tallies the title line uses.
    ''' </summary>
    Public Class DcmaAssessment

        ''' <summary>
        ''' Rows are written in list order, so tests are added in number order.
        ''' </summary>
        Public Tests As New List(Of DcmaTest)

        ''' <summary>
        ''' The date used for the checks: the schedule's own status or data date, today's date, or
        ''' Date.MinValue when the MSP project start cannot be read.
        ''' </summary>
        Public StatusDate As DateTime

        Public HasStatusDate As Boolean    ' True when the project carried a real status date, false when today was used
        ''' <summary>
        ''' Reference totals: TasksConsidered, IncompleteConsidered and RelationshipCount are filled
        ''' in by both assessments but not used by the scorecard.
        ''' </summary>
        Public TasksConsidered As Integer
        Public IncompleteConsidered As Integer
        Public RelationshipCount As Integer
        Public TasksWithoutBaseline As Integer   ' excluded from BEI but reported as a caveat
        Public CpliBasis As String = ""          ' what the CPLI was measured against

        Public ProjectName As String = ""
        Public HasProjectDates As Boolean
        Public ProjectStart As DateTime
        Public ProjectFinish As DateTime

        ''' <summary>
        ''' Filled in by the tally at the end of each assessment; the three counts add up to the
        ''' number of tests.
        ''' </summary>
        Public Passed As Integer
        Public Failed As Integer
        Public NotEvaluated As Integer

    End Class

End Module
