' Builds a resource-grouped task listing in the ObjMilestones grid from the open Microsoft Project
' plan. It first makes sure a Gantt view with a task selection is active, and hands projects with
' more than one subproject to TasksForEachResource2. Otherwise it walks every resource. Each
' resource that passes the template filters gets a level-1 header row, followed by one level-2 row
' per assignment. The routine works through module-level state that it does not declare (row
' counters, current-task fields, template name, cancel flag), so the order of assignments matters
' to the routines it calls.
Imports Microsoft.Office.Interop

Partial Module MPCResourceGraphs
    Public Sub TasksForEachResource(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        MPCWizMain.FNname = "TasksForEachResource"
        Dim abc As String
        Dim i As Integer
        Dim TimeUsed As String
        Dim taskstring, endstring As String
        Dim ObjResource As MSProject.Resource
        Dim ObjAssignments As MSProject.Assignments
        Dim ObjAssignment As MSProject.Assignment
        Dim svname As String = Getregistrysetting("singleresource", "none")
        totaltasks = 0
        Dim Row As Integer = 0
        errortext = "start"
        ' InStr returns 0 when "gantt" is not part of the current view name, which triggers
        ' switching to a Gantt view below.
        Dim whichwindow As Integer = InStr(1, ObjProject.CurrentView, "gantt")
        Try
            If (whichwindow < 1) Then
                MPCWizFns.ApplyAGanttView(ObjProject, ObjMilestones)
                ' With ShowSelected at 0 everything is selected, so ActiveSelection.Tasks covers
                ' the whole plan rather than the user's selection.
                If (ShowSelected = 0) Then MicrosoftProjectObject.Application.SelectAll()
            End If
            tasks = ObjProject.Application.ActiveSelection.Tasks()
        Catch ex As Exception
            abc = "E1"
            MPCWizFns.Logerrormessage(abc, "TasksForEachResource")
        End Try

        Dim SP As Integer = ObjProject.Subprojects.Count()
        If SP > 1 Then
            TasksForEachResource2(ObjProject, ObjMilestones)
            ' Jumps past abortall, so the refresh and KeepScheduleOpen calls there are skipped and
            ' only errortext is set to "finish".
            GoTo GetFreshMilestones
        End If
        ObjMilestones.setcolumnproperty(1, "Indent", 0)
        resourcename = ObjMilestones.getresourcename()

        Try
            MPCWizFns.ApplyAResourceView(ObjProject, ObjMilestones)
        Catch ex As Exception
        End Try

        Try
            SetResourceValuesetAlignment(ObjMilestones)
            ObjMilestones.use20columns()
            i = 0

            If ptemplatename = "tasksbyresource" Then
                ObjMilestones.setcolumnproperty(1, "indent", 0.14)   'indent it a litle bit
            End If

            ' Stays True until the first assignment row is written, where it is cleared before
            ' PutOutColumnValues.
            bGettingAssignmentData = True
            'Start  going through the resources in order
        Catch ex As Exception
            abc = "E1"
            MPCWizFns.Logerrormessage(abc, "TasksForEachResource")
        End Try

        ' Row numbers start at 1 and run on across resources. A resource with two assignments
        ' starting from Row 0 takes row 1 for its header and rows 2 and 3 for its tasks.
        For Each ObjResource In ObjProject.Resources
            Try
                If ObjResource IsNot Nothing Then
                    If (bcanceltasks) Then GoTo abortall
                    ' Skips a resource only when the template is "overallocated" and the resource
                    ' is not overallocated. And does not short-circuit, so both sides are
                    ' evaluated every time.
                    If Not ((ptemplatename = "overallocated") And (ObjResource.Overallocated <> True)) Then
                        ' For "singleresource", only the resource whose FixedUpText name equals
                        ' the registry value read into svname is kept.
                        If Not ((ptemplatename = "singleresource") And (Not FixedUpText((ObjResource.Name)) = svname)) Then
                            ' ok go further
                            If (Checkforescapekey(ObjProject, ObjMilestones)) Then
                                ' Leaves at once, without the refresh at abortall, and errortext
                                ' stays "start".
                                Exit Sub
                            End If

                            ' i counts resources that passed both filters, and the final "Nothing
                            ' to show" test relies on it.
                            i = i + 1
                            ObjAssignments = ObjResource.Assignments
                            ' For the two tasksbyresource templates, a resource without
                            ' assignments gets its name row plus a "No Assignments" row (rows 1
                            ' and 2 when starting from Row 0). Other templates fall through to the
                            ' normal header row.
                            If (ObjAssignments.Count <= 0) Then

                                ' no assignments
                                If ptemplatename = "tasksbyresourcedetailed" Then
                                    Row = Row + 1
                                    ObjMilestones.putcell(Row, 5, ObjResource.Name)
                                    ObjMilestones.setoutlinelevel(Row, 1)
                                    Row = Row + 1
                                    ObjMilestones.putcell(Row, 5, "No Assignments")
                                    ObjMilestones.setoutlinelevel(Row, 2)
                                    Continue For
                                End If
                                If ptemplatename = "tasksbyresource" Then
                                    Row = Row + 1
                                    ObjMilestones.putcell(Row, 1, ObjResource.Name)
                                    ObjMilestones.setoutlinelevel(Row, 1)
                                    Row = Row + 1
                                    ObjMilestones.putcell(Row, 1, "No Assignments")
                                    ObjMilestones.setoutlinelevel(Row, 2)
                                    Continue For
                                End If


                            End If

                            Row = Row + 1
                            ' The name goes to column 1 or column 5 depending on the template.
                            ' Other templates leave the name cell of the header row empty.
                            If (ptemplatename = "tasksbyresource") Then ObjMilestones.putcell(Row, 1, " " & ObjResource.Name)
                            If (ptemplatename = "tasksbyresourcedetailed") Then ObjMilestones.putcell(Row, 5, " " & ObjResource.Name)

                            ObjMilestones.putcell(Row, 11, ObjResource.Cost)
                            tempdoublevar = Smartobjecttostringtodouble2(ObjResource.Work)
                            ObjMilestones.putcell(Row, 12, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))
                            ObjMilestones.setoutlinelevel(Row, 1)

                            ' Header rows pass 0 as the last argument to settasklinegrid, while
                            ' assignment rows pass 1.
                            ObjMilestones.settasklinegrid(Row, 0, 8, 0)
                            ObjMilestones.settasklinegrid(Row, 1, 8, 0)
                            ObjMilestones.settasklinegrid(Row, 2, 8, 0)

                            ' totaltasks holds the row number of the latest resource header, and
                            ' SetDateHeadingsR uses it after the loop.
                            totaltasks = Row
                            If ptemplatename = "unstartedtasksbyresource" Then
                                If ObjResource.Overallocated = True Then
                                    ' For "unstartedtasksbyresource", an overallocated resource
                                    ' has its cost cell replaced with "1".
                                    ObjMilestones.putcell(Row, 11, "1")
                                End If
                            End If

                            ' These column settings are reapplied for every resource that reaches
                            ' this point.
                            ObjMilestones.setcolumnproperty(1, "TextAlign", 0)
                            ObjMilestones.setcolumnproperty(12, "ColumnHeadingLine1", "Work")
                            ObjMilestones.setcolumnproperty(11, "ColumnHeadingLine1", "Cost")


                            'get the tasks for each resourse
                            ' need to job back through the assignments
                            For Each ObjAssignment In ObjAssignments
                                taskuniqueid = ObjAssignment.TaskUniqueID
                                taskid = ObjAssignment.TaskID
                                taskname = ObjAssignment.TaskName
                                taskstring = ""
                                endstring = ""
                                taskstart = ObjAssignment.Start
                                taskfinish = ObjAssignment.Finish
                                Row = Row + 1
                                ' The task object is looked up by TaskID from the project's Tasks
                                ' collection and exposed through TS for PutOutColumnValues.
                                TS = ObjProject.Tasks(ObjAssignment.TaskID)
                                bGettingAssignmentData = False
                                currenttask = Row
                                MPCTasks.PutOutColumnValues(TS, Row, ObjProject, ObjMilestones, False)
                                ' Set again after the column output so that taskuniqueid holds
                                ' this assignment's id whatever the call left in it.
                                taskuniqueid = ObjAssignment.TaskUniqueID
                                wbsstring = TS.WBS
                                ObjMilestones.SetOutlineLevel(Row, 2)
                                ' Column 7 carries the resource name on every assignment row.
                                ObjMilestones.putcell(Row, 7, " " & ObjResource.Name)

                                ' Only the two tasksbyresource templates overwrite work (column
                                ' 12) and cost (column 11) with the assignment's own values. Other
                                ' templates keep whatever PutOutColumnValues wrote there.
                                Select Case ptemplatename
                                    Case "tasksbyresource"
                                        TimeUsed = GetWorkString(Smartobjecttostringtodouble2(ObjAssignment.Work), 2, ObjProject, ObjMilestones)
                                        ObjMilestones.putcell(Row, 12, TimeUsed)
                                        ObjMilestones.putcell(Row, 11, CStr(ObjAssignment.Cost))
                                    Case "tasksbyresourcedetailed"
                                        TimeUsed = GetWorkString(Smartobjecttostringtodouble2(ObjAssignment.Work), 2, ObjProject, ObjMilestones)
                                        ObjMilestones.putcell(Row, 12, TimeUsed)
                                        ObjMilestones.putcell(Row, 11, CStr(ObjAssignment.Cost))
                                    Case Else
                                End Select


                                If ptemplatename <> "tasksbyresourcedetailed" Then
                                    ObjMilestones.setoutlinelevel(Row, 2)
                                End If

                                ' Start and finish dates become two symbols on the row, using the
                                ' labels reset to "" at the top of this loop.
                                ObjMilestones.AddSymbol(Row, FormatTheDateStringShort(ObjMilestones, CDate(taskstart)), _
                                                3, 2, 2, 0, 0, 0, 12, 0, "", "", "", taskstring)
                                ObjMilestones.AddSymbol(Row, FormatTheDateStringShort(ObjMilestones, CDate(taskfinish)), 3, 0, 0, 0, 0, 0, 12, 0, "", "", "", endstring)
                                ObjMilestones.settasklinegrid(Row, 0, 8, 1)
                                ObjMilestones.settasklinegrid(Row, 1, 8, 1)
                                ObjMilestones.settasklinegrid(Row, 2, 8, 1)
                                Refreshstatusform("row: " & Row, ObjMilestones)

                            Next ObjAssignment
                        End If
                    End If
                End If

            Catch ex As Exception
                ' An error inside one resource is logged as "E2", and the loop moves on to the
                ' next resource.
                abc = "E2"
                MPCWizFns.Logerrormessage(abc, "TasksForEachResource")
            End Try
        Next ObjResource
        SetDateHeadingsR(totaltasks, ObjMilestones)
        Refreshmilestones(ObjProject, ObjMilestones)

        ' When no resource passed the filters, a message is shown and the resourcesummary layout
        ' is skipped.
        If (i < 1) Then
            ObjMilestones.DisplayMessageBox("Nothing to show in this Project")
            GoTo abortall
        End If

        If ptemplatename = "resourcesummary" Then
            ' resourcesummary collapses the grid to the resource header rows and hides columns 2
            ' through 10 by setting their widths to zero.
            ObjMilestones.RollUpTaskLines(1)
            ObjMilestones.setcolumnwidth(2, 0)
            ObjMilestones.setcolumnwidth(3, 0)
            ObjMilestones.setcolumnwidth(4, 0)


            For x = 3 To 10
                ObjMilestones.setcolumnwidth(x, 0)
            Next
        End If


abortall:

        ' Reached after normal completion, after a cancel, or when there was nothing to show. The
        ' grid is refreshed again and the schedule is kept open.
        Refreshmilestones(ObjProject, ObjMilestones)
        ObjMilestones.KeepScheduleOpen()


GetFreshMilestones:

        ' Marks completion on every path except the escape-key exit, which leaves errortext at
        ' "start".
        errortext = "finish"
    End Sub

End Module
