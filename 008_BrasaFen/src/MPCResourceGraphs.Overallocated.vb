' Lists the over-allocated resources of a Microsoft Project project in a chart object, which is
' reached late-bound through ObjMilestones. Overallocated prepares the view and the value-set
' alignment. It then walks the resources and writes a summary row for each over-allocated resource
' that has assignments, followed by one row per assignment. Finally it sets the date headings and
' rolls up the lines. SetDateHeadingsR and SetResourceValuesetAlignment each choose a time scale
' from the day span between the shared project start and finish dates. Shared module fields such
' as FNname and errortext record the current routine and its progress, and each stage catches its
' own errors and logs them with a short code.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject

Partial Module MPCResourceGraphs

    ''' <summary>
    ''' i is the running output row shared by every resource; it is incremented before each putcell,
    ''' so the first row written is row 1.
    ''' </summary>
    Public Sub Overallocated(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)

        Dim ObjAssignment As Microsoft.Office.Interop.MSProject.Assignment
        Dim ObjAssignments As Microsoft.Office.Interop.MSProject.Assignments
        Dim ObjResource As Microsoft.Office.Interop.MSProject.Resource
        Dim rrow As Integer
        Dim i As Integer
        Dim j As Integer
        rrow = 0
        i = 0

        'this routine prints the resources that are set to be overallocated
        MPCWizMain.FNname = "overallocated"
        With ObjMilestones
            ' Keeps the tasks of Project's active selection in shared state before the chart is
            ' built.
            MPCWizMain.tasks = ObjProject.Application.ActiveSelection.Tasks
            .setmiscproperty("SummaryBarIgnoreFillToStatus", 0)

            'getting name of resource selected from menu

            MPCMain.resourcename = .getresourcename


            ' A failure while expanding the outline or applying the resource view is logged as E1,
            ' and the routine still goes on to build the chart.
            Try
                ObjProject.Application.OutlineShowAllTasks()

                MPCWizFns.ApplyAResourceView(ObjProject, ObjMilestones)

            Catch objerror As Exception
                MPCWizFns.Logerrormessage("E1", "overallocated")
            End Try

            Try

                ' Sets up the columns and the value-set alignment before any cell is written;
                ' errors in this block are logged as E2.
                .use20columns()
                j = 0

                SetResourceValuesetAlignment(ObjMilestones)

                ' Clears the escape state before the resource loop polls Checkforescapekey.
                .ResetEscapeKey()

                ' Any finish symbol text other than "none" or "End Marker" ends up as "none".
                If MPCWizMain.FinishSymbolTextLine1 <> "none" And MPCWizMain.FinishSymbolTextLine1 <> "End Marker" Then

                    MPCWizMain.FinishSymbolTextLine1 = MPCWizMain.FinishSymbolTextLine1

                    MPCWizMain.FinishSymbolTextLine1 = "none"

                End If


            Catch objerror As Exception
                MPCWizFns.Logerrormessage("E2", "overallocated")
            End Try
            'Get the resource list and loop through, looking for
            'all resources that will overallocate so we know to print them


            For Each ObjResource In ObjProject.Resources
                ' An exception inside one resource is logged as E3 and the loop moves on to the
                ' next resource. Rows already written for that resource remain, and i keeps its
                ' increments.
                Try


                    If Not ObjResource Is Nothing Then

                        ' Resources that Project does not flag as over-allocated jump straight to
                        ' the nextresource label.
                        If ObjResource.Overallocated = False Then

                            GoTo nextresource

                        End If

                        'to bail out before doing anything else, check for the escape key being hit

                        If MPCWizMain.Checkforescapekey(ObjProject, ObjMilestones) = True Then

                            ' Leaving here skips the date headings, the rollup, the milestone
                            ' refresh and KeepScheduleOpen.
                            Exit Sub

                        End If
                        j = j + 1

                        ' check for assignments for this resource and print
                        'each assignmnet in the sheet

                        ObjAssignments = ObjResource.Assignments

                        ' has to have some assignments to print anything
                        If ObjAssignments.Count > 0 Then

                            ' Summary row for the resource. For example, a first resource with 3
                            ' assignments takes row 1, its assignments take rows 2 to 4, and the
                            ' next resource starts at row 5.
                            i = i + 1

                            'now using graph, so we store the ouput into cells, not through
                            'directly putting it into the rows

                            .putcell(i, 1, ObjResource.Name)

                            ' Column 11 holds the peak as a percentage, so PeakUnits of 1.5 is
                            ' written as "150%".
                            .putcell(i, 11, CStr(ObjResource.PeakUnits * 100) & "%")

                            .setoutlinelevel(i, 1)


                            ' Column 12 holds the work, converted to a double and then formatted
                            ' by GetWorkString.
                            tempdoublevar = MPCAltezo.SmartObjectToStringToDouble2(ObjResource.Work)
                            .putcell(i, 12, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))
                            ' Summary rows pass 0 as the last grid argument, while assignment rows
                            ' pass 1.
                            .settasklinegrid(i, 0, 8, 0)
                            .settasklinegrid(i, 1, 8, 0)
                            .settasklinegrid(i, 2, 8, 0)

                            ' record each assignment for this resource
                            ' loop through each of the assignments for this resource

                            'each resource will use multiple rows of output, one resource at a time

                            rrow = i

                            ' Each assignment takes its own row at outline level 2 beneath the
                            ' resource's level-1 row.
                            For Each ObjAssignment In ObjAssignments

                                taskname = ObjAssignment.TaskName
                                taskid = ObjAssignment.TaskID
                                taskuniqueid = ObjAssignment.TaskUniqueID
                                taskstart = ObjAssignment.Start
                                taskfinish = ObjAssignment.Finish
                                i = i + 1

                                .putcell(i, 1, taskname)

                                ' The task is looked up by its ID, not its unique ID, and kept in
                                ' shared state.
                                MPCWizMain.TS = ObjProject.Tasks.Item(ObjAssignment.TaskID)

                                x = 1


                                ' The WBS text is built from the assignment's unique task ID
                                ' together with the shared MPCMain.taskid, not the local taskid.
                                wbsstring = GetWBSString(taskuniqueid, MPCMain.taskid, ObjProject, ObjMilestones)
                                .putcell(i, 2, wbsstring)

                                .setoutlinelevel(i, 2)

                                'arrow symbol the milestone for the task

                                .AddSymbol(i, FormatTheDateStringShort(ObjMilestones, CDate(taskstart)), 3, 2, 2)

                                ' The row gets two symbols, the start date with extra arguments 2,
                                ' 2 and the finish date with the defaults, both formatted as short
                                ' date strings.
                                .AddSymbol(i, FormatTheDateStringShort(ObjMilestones, CDate(taskfinish)), 3)

                                .putcell(i, 11, CStr(ObjAssignment.Peak * 100) & "%")
                                tempdoublevar = MPCAltezo.SmartObjectToStringToDouble2(ObjAssignment.Work)

                                .putcell(i, 12, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))
                                .settasklinegrid(i, 0, 8, 1)
                                .settasklinegrid(i, 1, 8, 1)
                                .settasklinegrid(i, 2, 8, 1)
                                ' Shows the current row number on the status form as progress.
                                MPCMain.errortext = "row: " & CStr(i)
                                CommonFunctions.Refreshstatusform((MPCMain.errortext), (ObjMilestones))
nextassignment:

                            Next ObjAssignment

                        End If

                    End If

                Catch objerror As Exception
                    MPCWizFns.Logerrormessage("E3", "overallocated")
                End Try
nextresource:
            Next ObjResource
            ' rrow is set to the last row written; it is passed by
            ' reference and gets overwritten with the chart's line count.
            rrow = i
            SetDateHeadingsR(rrow, ObjMilestones)
            ' i below 1 means no row was written, because no over-allocated resource had any
            ' assignments.
            If i < 1 Then
                .DisplayMessageBox("No Overallocated Resources in this Project")
            Else
                .RollUpTaskLines(1)
            End If

            ' Refreshes the chart and keeps it open on both the message and the rollup paths.
            MPCAltezo.Refreshmilestones(ObjProject, ObjMilestones)

            .KeepScheduleOpen()

        End With
        MPCMain.errortext = "finish"

        Exit Sub

    End Sub
    ''' <summary>
    ''' Chooses the two heading scales by the project's day span. Up to 2 days gives Daily/Hourly,
    ''' up to 14 Weekly/Daily, up to 31 Monthly/Daily, up to 200 Monthly/Weekly, up to 1900
    ''' Yearly/quarterly, and beyond that Yearly/Custom. For example, 45 days gives Monthly/Weekly.
    ''' </summary>
    Public Sub SetDateHeadingsR(ByRef totaltasks As Integer, ByVal ObjMilestones As Object)
        ' this sub sets the date headings to be used based on the overall timespan of the project.
        With ObjMilestones
            MPCWizMain.FNname = "setdateheadings"
            MPCMain.errortext = "start"

            ' skip this code for a percentcompletebargraph because it has its own dateheading settings that should not be fussed with
            If MPCWizMain.majortypestring <> "performance" Or MPCWizMain.ptemplatename <> "percentcompletebargraph" Then
                Try

                    ' All four heading slots are cleared first, so only the slots set below stay
                    ' active.
                    .SetDateHeading(1, "None", 0)
                    .SetDateHeading(2, "None", 0)
                    .SetDateHeading(3, "None", 0)
                    .SetDateHeading(4, "None", 0)
                    dayspan = DateDiff("d", (MPCMain.ProjectStartDate), (MPCMain.ProjectFinishDate))

                    If dayspan = 0 Then

                        ' A zero-day span is treated as 200 and so lands in the Monthly/Weekly
                        ' band. A negative span falls into the Daily/Hourly band.
                        dayspan = 200

                    End If
                    If dayspan <= 2 Then

                        .SetDateHeading(1, "Daily", 1)
                        .SetDateHeading(2, "Hourly", 1)
                    Else

                        If dayspan <= 14 Then

                            .SetDateHeading(1, "Weekly", 1)
                            .SetDateHeading(2, "Daily", 1)

                        Else

                            If dayspan <= 31 Then

                                .SetDateHeading(1, "Monthly", 1)
                                .SetDateHeading(2, "Daily", 1)
                            Else
                                If dayspan <= 200 Then

                                    .SetDateHeading(1, "Monthly", 1)
                                    .SetDateHeading(2, "Weekly", 1)
                                Else
                                    If dayspan <= 1900 Then

                                        .SetDateHeading(1, "Yearly", 3)
                                        .SetDateHeading(2, "quarterly", 4)
                                    Else

                                        .SetDateHeading(1, "Yearly", 3)
                                        .SetDateHeading(2, "Custom", 1)

                                    End If
                                End If
                            End If
                        End If
                    End If

                    'newmethod, getting total tasks after tasks are populated

                    If totaltasks < 3 Then GoTo skipdateheading

                    ' Reached only when the caller's row count is at least 3. The count is then
                    ' replaced by the chart's own line count, which the caller sees through ByRef.
                    totaltasks = SmartStringToInt(ObjMilestones.getnumberoflines, 1)


                    If totaltasks < 3 Then

                        ' The line count never goes below 3.
                        totaltasks = 3

                    End If


                    ' Lines per page are only ever lowered to the line count, never raised, and
                    ' are left alone for custom templates.
                    If WhichMain <> "customtemplate" Then

                        If LinesPerPage > totaltasks Then


                            .setlinesperpage(totaltasks)

                        End If
                    End If
                Catch
                    ' Errors are logged as E1 under setdateheadings; the headings cleared before
                    ' the failure stay cleared.
                    MPCWizFns.Logerrormessage("E1", "setdateheadings")
                End Try
            End If
skipdateheading:
            ' Also reached when the percent-complete bar graph case skips the heading code
            ' entirely.
            MPCMain.errortext = "finish"
        End With

    End Sub
    ''' <summary>
    ''' Returns " " if the call to the chart object fails. Otherwise it returns the name, which is
    ''' also kept in MPCMain.resourcename.
    ''' </summary>
    Public Function GetResourceName(ByVal ObjMilestones As Object) As String
        ' this function returns the name of the resource currently assigned to this row in the spreadsheet
        MPCWizMain.FNname = "getresourcename"
        MPCMain.errortext = "start"
        GetResourceName = " "
        Try

            MPCMain.resourcename = ObjMilestones.getresourcename
            MPCMain.errortext = "finish"
            GetResourceName = MPCMain.resourcename
        Catch
            MPCWizFns.Logerrormessage("1", "getresourcename")
        End Try
    End Function
    ''' <summary>
    ''' Picks the value-set date alignment from the project's day span and mirrors the choice into
    ''' MPCWizMain.valuesetalignment.
    ''' </summary>
    Public Sub SetResourceValuesetAlignment(ByVal ObjMilestones As Object)


        Dim difference As Integer

        With ObjMilestones
            Try
                MPCWizMain.FNname = "setresourcevaluesetalignment"


                difference = DateDiff("d", (MPCMain.ProjectStartDate), (MPCMain.ProjectFinishDate))

                ' Spans under 30 days, including zero and negative spans, are replaced by 1250, so
                ' they fall into the yearly band. For example, 20 days becomes 1250 and gives
                ' Yearly.
                If difference < 30 Then

                    difference = 1250

                End If

                ' The remaining bands are 30 to 65 days for daily, 66 to 364 for weekly, 365 to
                ' 1249 for monthly and 1250 or more for yearly. For example, 100 days gives
                ' Weekly.
                If difference < 66 Then

                    .setvaluesetdatealignment("daily")
                    MPCWizMain.valuesetalignment = "Daily"
                Else
                    If difference < 365 Then

                        .setvaluesetdatealignment("weekly")
                        MPCWizMain.valuesetalignment = "Weekly"

                    Else

                        If difference < 1250 Then

                            .setvaluesetdatealignment("monthly")
                            MPCWizMain.valuesetalignment = "Monthly"
                        Else

                            .setvaluesetdatealignment("yearly")
                            MPCWizMain.valuesetalignment = "Yearly"
                        End If
                    End If
                End If

            Catch
                ' On failure both the chart alignment and the shared field keep their previous
                ' values.
                MPCWizFns.Logerrormessage("1", "SetResourceValuesetAlignment")
            End Try
        End With
    End Sub
End Module
