' Fills the chart object passed as ObjMilestones with one outline-level-1 row for each project
' resource that passes the template's filter, followed by one level-2 row for each of that
' resource's assignments. The template name in ptemplatename decides which grid columns receive
' cost, work, IDs, start and finish, and a column index of zero means that value is not written. A
' resource view is applied first, then rows are written through putcell, setoutlinelevel,
' settasklinegrid and AddSymbol, and finally date headings and the milestone display are
' refreshed. Variables declared outside this routine, such as totaltasks, tasks, taskname,
' taskstart, taskfinish and bGettingAssignmentData, are set here for use elsewhere.
Partial Module MPCResourceGraphs

    '**TasksForEachResource2
    Public Sub TasksForEachResource2(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)

        Dim intcrow As Integer
        Dim ObjAssignment As Microsoft.Office.Interop.MSProject.Assignment
        Dim ObjResource As Microsoft.Office.Interop.MSProject.Resource
        Dim objassignments As Microsoft.Office.Interop.MSProject.Assignments
        Dim counter As Integer
        Dim intcostcolumn As Integer
        Dim intworkcolumn As Integer
        Dim intresourcenamecolumn As Object = 0
        Dim inttaskidcolumn As Integer
        Dim inttaskuidcolumn As Object
        Dim inttaskstartcolumn As Object
        Dim inttaskfinishcolumn As Object
        Dim inttaskstarttextcolumn As Object
        Dim counterstr As Integer
        Dim errorstring As String
        Dim introwcounter As Integer

        Dim myresources As String = "singleresource"
        Dim mynoneoption As String = "none"
        ' Reads the registry value stored under "singleresource", falling back to "none"; it is
        ' compared with each resource name only when the template is "singleresource".
        Dim theanswer As String = Getregistrysetting(myresources, mynoneoption)
        With ObjMilestones

            inttaskidcolumn = 0
            intworkcolumn = 0
            intcostcolumn = 0
            inttaskuidcolumn = 0
            inttaskstartcolumn = 0
            inttaskfinishcolumn = 0
            inttaskstarttextcolumn = 0
            ' Maps template names to grid columns. In "tasksbyresource" the resource name and task
            ' ID share column 1. Any other template leaves every index at zero, so names go to
            ' column 0 and all optional values are skipped.
            Select Case ptemplatename
                Case "tasksbyresourcedetailed"
                    inttaskidcolumn = 7
                    intcostcolumn = 11
                    intworkcolumn = 12
                    inttaskstarttextcolumn = 6
                    intresourcenamecolumn = 5
                    inttaskuidcolumn = 4
                    inttaskstartcolumn = 3
                    inttaskfinishcolumn = 2

                Case "tasksbyresource"
                    intresourcenamecolumn = 1
                    intcostcolumn = 11
                    intworkcolumn = 12
                    inttaskidcolumn = 1
                Case "unstartedtasksbyresource"
                    inttaskidcolumn = 1
                    intresourcenamecolumn = 1

            End Select
            ' totaltasks is later set to the row of the most recent resource header that has
            ' assignments. For example, a resource on row 1 with two assignments and a second
            ' resource on row 4 leave it at 4.
            totaltasks = 0

            introwcounter = 0

            FNname = "tasksforeachresource2"
            errortext = "start"
            tasks = ObjProject.Application.ActiveSelection.Tasks
            'put the resource name in a variable, call getresourcename

            resourcename = .getresourcename
            ' A failure to apply the resource view is logged, and the grid is still built.
            Try
                ApplyAResourceView(ObjProject, ObjMilestones)
            Catch ex As Exception
                Logerrormessage("1", "TasksForEachResource2")
            End Try

            ' Errors during column setup are swallowed, so the loop below runs even if this step
            ' fails part way.
            Try
                SetResourceValuesetAlignment(ObjMilestones)
                .use20columns()
                counter = 0
                bGettingAssignmentData = True
            Catch ex As Exception
            End Try

            Try
                For Each ObjResource In ObjProject.Resources
                    If ObjResource Is Nothing = False Then
                        ' Skips a resource only when the template is "overallocated" and the
                        ' resource is not overallocated. VB's And evaluates both sides, so
                        ' Overallocated is read for every resource.
                        If (ptemplatename = "overallocated" And CBool(ObjResource.Overallocated) = False) = False Then

                            ' For the "singleresource" template, only the resource whose
                            ' cleaned-up name matches the registry value is kept; other templates
                            ' keep all resources.
                            If (ptemplatename = "singleresource" And FixedUpText((ObjResource.Name)) <> theanswer) = False Then

                                ' Pressing Escape leaves at once, so the final refresh and
                                ' KeepScheduleOpen calls are skipped.
                                If Checkforescapekey(ObjProject, ObjMilestones) = True Then
                                    Exit Sub
                                End If
                                ' Counts only resources that passed both filters; a count of zero
                                ' triggers the "No Resources" message after the loop.
                                counter = counter + 1
                                objassignments = ObjResource.Assignments

                                ' A resource with no assignments gets a single header row with
                                ' cost and work, but no Gantt bar and no child rows.
                                If objassignments.Count <= 0 Then ' no resource assignments
                                    introwcounter = introwcounter + 1
                                    .putcell(introwcounter, intresourcenamecolumn, " " & ObjResource.Name)
                                    If intcostcolumn > 0 Then

                                        .putcell(introwcounter, intcostcolumn, ObjResource.Cost)

                                    End If
                                    ' Work is converted to a double, then formatted by
                                    ' GetWorkString before it is written.
                                    tempdoublevar = Smartobjecttostringtodouble2(ObjResource.Work)
                                    If intworkcolumn > 0 Then

                                        .putcell(introwcounter, intworkcolumn, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))

                                    End If

                                    .setoutlinelevel(introwcounter, 1)
                                Else

                                    introwcounter = introwcounter + 1
                                    .putcell(introwcounter, intresourcenamecolumn, " " & ObjResource.Name)

                                    .setoutlinelevel(introwcounter, 1)
                                    ' For "unstartedtasksbyresource" the cost column index is
                                    ' zero, so column 11 is free to hold the "1" overallocation
                                    ' flag.
                                    If ptemplatename = "unstartedtasksbyresource" Then
                                        If ObjResource.Overallocated = True Then
                                            .putcell(introwcounter, 11, "1")

                                        End If
                                    End If

                                    If intcostcolumn > 0 Then

                                        .putcell(introwcounter, intcostcolumn, ObjResource.Cost)

                                    End If
                                    tempdoublevar = Smartobjecttostringtodouble2(ObjResource.Work)
                                    If intworkcolumn > 0 Then

                                        .putcell(introwcounter, intworkcolumn, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))

                                    End If


                                    .setoutlinelevel(introwcounter, 1)


                                    '****this sets the top name as a level 3 task and gives it a bar on the gantt chart
                                    .settasklinegrid(introwcounter, 0, 8, 0)
                                    .settasklinegrid(introwcounter, 1, 8, 0)
                                    .settasklinegrid(introwcounter, 2, 8, 0)

                                    ' Records this header row, not the last assignment row, for
                                    ' SetDateHeadingsR.
                                    totaltasks = introwcounter

                                    For Each ObjAssignment In objassignments
                                        ' The unique ID and the task ID are read into separate
                                        ' variables: counterstr goes to the UID column and intcrow
                                        ' to the column marked TASKID.
                                        counterstr = ObjAssignment.TaskUniqueID
                                        intcrow = ObjAssignment.TaskID
                                        taskname = ObjAssignment.TaskName
                                        intcrow = ObjAssignment.TaskID
                                        counterstr = ObjAssignment.TaskUniqueID
                                        taskstart = ObjAssignment.Start
                                        taskfinish = ObjAssignment.Finish
                                        introwcounter = introwcounter + 1
                                        currenttask = introwcounter
                                        bGettingAssignmentData = True
                                        ' Assignment rows put the task name in the resource-name
                                        ' column, with a leading space to match the resource rows.
                                        If intresourcenamecolumn > 0 Then
                                            .putcell(introwcounter, intresourcenamecolumn, " " & taskname)
                                        End If
                                        .setoutlinelevel(introwcounter, 2)
                                        If intcostcolumn > 0 Then

                                            .putcell(introwcounter, intcostcolumn, CStr(ObjAssignment.Cost))

                                        End If
                                        tempdoublevar = Smartobjecttostringtodouble2(ObjAssignment.Work)

                                        If intworkcolumn > 0 Then

                                            .putcell(introwcounter, intworkcolumn, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))

                                        End If

                                        If inttaskuidcolumn > 0 Then

                                            .putcell(introwcounter, inttaskuidcolumn, counterstr)

                                        End If

                                        If inttaskstarttextcolumn > 0 Then
                                            '**TASKID**
                                            .putcell(introwcounter, inttaskstarttextcolumn, intcrow)
                                        End If

                                        ' In the detailed layout each assignment row also repeats
                                        ' its resource name in column 7.
                                        If ptemplatename = "tasksbyresourcedetailed" And inttaskidcolumn > 0 Then


                                            .putcell(introwcounter, inttaskidcolumn, ObjResource.Name)

                                        End If

                                        If inttaskstartcolumn > 0 Then

                                            .putcell(introwcounter, inttaskstartcolumn, taskstart)

                                        End If

                                        If inttaskfinishcolumn > 0 Then

                                            .putcell(introwcounter, inttaskfinishcolumn, taskfinish)

                                        End If

                                        If ptemplatename <> "tasksbyresourcedetailed" Then
                                            .setoutlinelevel(introwcounter, 2)
                                        End If

                                        ' Places start and finish markers at the short-formatted
                                        ' dates; only the start marker passes the two extra
                                        ' arguments.
                                        .AddSymbol(introwcounter, FormatTheDateStringShort(ObjMilestones, taskstart), 3, 2, 2)
                                        .AddSymbol(introwcounter, FormatTheDateStringShort(ObjMilestones, taskfinish), 3)
                                        ' The last argument is 1 for assignment rows, against 0
                                        ' for the resource header bars above.
                                        .settasklinegrid(introwcounter, 0, 8, 1)
                                        .settasklinegrid(introwcounter, 1, 8, 1)
                                        .settasklinegrid(introwcounter, 2, 8, 1)
                                        ' Progress is shown as the current row number after each
                                        ' assignment.
                                        errorstring = "row: " & introwcounter
                                        Refreshstatusform(errorstring, ObjMilestones)
                                    Next ObjAssignment

                                End If
                            End If
                        End If
                    End If
                Next ObjResource
                ' Date headings are sized from totaltasks, the last resource header row that had
                ' assignments.
                SetDateHeadingsR(totaltasks, ObjMilestones)
                Refreshmilestones(ObjProject, ObjMilestones)

                ' Zero also results when the filters excluded every resource, and the same message
                ' is shown in that case.
                If counter < 1 Then
                    .DisplayMessageBox("No Resources in this Project")
                Else
                    ' The summary view rolls the lines up to level 1 and hides columns 2 through
                    ' 10 by setting their width to zero.
                    If ptemplatename = "resourcesummary" Then
                        .RollUpTaskLines(1)
                        .setcolumnwidth(2, 0)
                        .setcolumnwidth(3, 0)
                        .setcolumnwidth(4, 0)
                        For x = 3 To 10
                            .setcolumnwidth(x, 0)
                        Next
                    End If
                End If
            Catch ex As Exception
                Logerrormessage("1", "TasksForEachResource2")
            End Try
            ' Runs after the Try block, so the display is refreshed and the schedule kept open
            ' even when the loop raised an error.
            Refreshmilestones(ObjProject, ObjMilestones)
            .KeepScheduleOpen()

        End With
    End Sub 'CHECKED 11/4/14

End Module
