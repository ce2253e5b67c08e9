Imports Microsoft.Office.Interop

Partial Module MPCResourceGraphs

    ''' <summary>
    ''' Unstarted tasks by resource (unstartedtasksbyresource): for each resource with assigned
    ''' tasks that have not started (no actual start), a resource row (outline level 1, its name
    ''' in column 1, "1" in column 11 when the resource is overallocated), then one row per such
    ''' task (outline level 2) with its column values, its name and a bar from its start to its
    ''' finish (symbols 3 to 3 on connector row 2). A project with no such tasks gets a message.
    ''' </summary>
    Public Sub UnstartedTasksbyResource(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        ' Row numbers every output row, resource rows and task rows alike. shown counts only task
        ' rows, and it decides whether the "nothing to show" message appears.
        Dim Row As Integer = 0
        Dim shown As Integer = 0
        Dim ObjResource As MSProject.Resource
        Dim ObjAssignment As MSProject.Assignment
        FNname = "UnstartedTasksbyResource"
        errortext = "start"
        totaltasks = 0
        Try
            ' If the resource view cannot be applied, the error is swallowed without logging and
            ' the report is still built.
            MPCWizFns.ApplyAResourceView(ObjProject, ObjMilestones)
        Catch ex As Exception
        End Try
        Try
            SetResourceValuesetAlignment(ObjMilestones)
            ObjMilestones.use20columns()
        Catch ex As Exception
            MPCWizFns.Logerrormessage("E1", "UnstartedTasksbyResource")
        End Try
        ' Each resource has its own Try. An error logs E2 and moves on to the next resource, and
        ' any rows already written for the failed resource stay in place.
        For Each ObjResource In ObjProject.Resources
            Try
                If ObjResource Is Nothing Then Continue For
                If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                Dim unstarted As New List(Of MSProject.Assignment)
                For Each ObjAssignment In ObjResource.Assignments
                    ' An assignment counts as unstarted when its actual start is not a date but
                    ' its scheduled start is. Assignments without a usable start are left out
                    ' entirely.
                    If Not SmarterIsDate(ObjAssignment.ActualStart) AndAlso SmarterIsDate(ObjAssignment.Start) Then unstarted.Add(ObjAssignment)
                Next ObjAssignment
                ' A resource with no unstarted assignments writes no row at all, so the rows stay
                ' contiguous.
                If unstarted.Count < 1 Then Continue For
                Row = Row + 1
                ObjMilestones.putcell(Row, 1, " " & ObjResource.Name)
                ObjMilestones.setoutlinelevel(Row, 1)
                If CBool(ObjResource.Overallocated) Then ObjMilestones.putcell(Row, 11, "1")
                ' Resource rows pass 0 as the last gridline argument, while the task rows below
                ' pass 1.
                ObjMilestones.settasklinegrid(Row, 0, 8, 0)
                ObjMilestones.settasklinegrid(Row, 1, 8, 0)
                ObjMilestones.settasklinegrid(Row, 2, 8, 0)
                ' totaltasks holds the row number of the latest resource row, not the last task
                ' row. SetDateHeadingsR receives that value after the loop.
                totaltasks = Row
                For Each ObjAssignment In unstarted
                    Row = Row + 1
                    currenttask = Row
                    shown = shown + 1
                    ' The task is looked up by the assignment's TaskID. If that gives Nothing, the
                    ' column values are skipped, but the name and the bar are still written.
                    TS = ObjProject.Tasks(ObjAssignment.TaskID)
                    bGettingAssignmentData = False
                    If TS IsNot Nothing Then MPCTasks.PutOutColumnValues(TS, Row, ObjProject, ObjMilestones, False)
                    ' Column 1 is written after PutOutColumnValues, so the task name is the last
                    ' value put in that cell.
                    ObjMilestones.putcell(Row, 1, " " & ObjAssignment.TaskName)
                    ObjMilestones.setoutlinelevel(Row, 2)
                    Dim tag As String = GetSymbolTagString(CStr(ObjAssignment.TaskUniqueID), "start", "none", "none", "none", "none")
                    ' The start and finish symbols both use type 3 at hour 12. The start passes 2,
                    ' 2 as its connection arguments, and the finish passes 0, 0.
                    ObjMilestones.AddSymbol(Row, FormatTheDateStringShort(ObjMilestones, CDate(ObjAssignment.Start)), 3, 2, 2, 0, 0, 0, 12, 0, "", "", "", tag)
                    ObjMilestones.AddSymbol(Row, FormatTheDateStringShort(ObjMilestones, CDate(ObjAssignment.Finish)), 3, 0, 0, 0, 0, 0, 12, 0, "", "", "",
                                            GetSymbolTagString(CStr(ObjAssignment.TaskUniqueID), "finish", "none", "none", "none", "none"))
                    ObjMilestones.settasklinegrid(Row, 0, 8, 1)
                    ObjMilestones.settasklinegrid(Row, 1, 8, 1)
                    ObjMilestones.settasklinegrid(Row, 2, 8, 1)
                    Refreshstatusform("row: " & Row, ObjMilestones)
                Next ObjAssignment
            Catch ex As Exception
                MPCWizFns.Logerrormessage("E2", "UnstartedTasksbyResource")
            End Try
        Next ObjResource
        SetDateHeadingsR(totaltasks, ObjMilestones)
        ' The message appears only when no task row was written. A resource row is never written
        ' without at least one task row under it.
        If shown < 1 Then ObjMilestones.DisplayMessageBox("Nothing to show in this Project")
        Refreshmilestones(ObjProject, ObjMilestones)
        ObjMilestones.KeepScheduleOpen()
        errortext = "finish"
    End Sub

End Module
