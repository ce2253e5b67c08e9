' Builds a resource work-variance report in the late-bound ObjMilestones grid from the project's
' resources and their assignments. One Summary row is written at outline level 1, then each
' resource at level 2 with work, baseline work and work variance in columns 11 to 13. Each of its
' assignments follows at level 3, with start and finish symbols, the same three work figures, and
' WBS and two configured task values when the project has at most one subproject. Results pass
' through module-level variables such as TS, tempdoublevar and colvalue. Each phase has its own
' Try that logs a code from E1 to E5 and continues.
Imports Microsoft.Office.Interop

Partial Module MPCResourceGraphs

    Public Sub Resourcevariance(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim objresource As MSProject.Resource
        Dim output As Integer
        Dim objassn As MSProject.Assignments
        Dim Tassn As MSProject.Assignment
        Dim resoutputline As Integer
        Dim tasksunique As Integer
        Dim currentrowvar As Integer
        currentrowvar = 0

        Try
            ' output is the grid row counter, and it is incremented before each write, so the
            ' Summary row lands in row 1.
            output = 0 'count for rows in project
            FNname = "resourcevariance"
            errortext = "start"
            tasks = ObjProject.Application.ActiveSelection.Tasks
        Catch ex As Exception
            Logerrormessage("E1", "resourcevariance")
        End Try

        Try
            resourcename = ObjMilestones.getresourcename
            ApplyAResourceView(ObjProject, ObjMilestones)
            ObjProject.Application.OutlineShowAllTasks()
        Catch ex As Exception
            Logerrormessage("E2", "resourcevariance")
        End Try

        Try
            ObjMilestones.use20columns()
            ' Column 13 is switched off as a smart column while rows are written and set back to
            ' "Values" once all resources are done.
            ObjMilestones.setcolumnproperty(13, "SmartColumn", "None")
            output = output + 1
            ObjMilestones.putcell(output, 1, "Summary")
            ObjMilestones.setoutlinelevel(output, 1)
            ObjMilestones.settasklinegrid(output, 0, 8, 0)
            ObjMilestones.settasklinegrid(output, 1, 8, 0)
            ObjMilestones.settasklinegrid(output, 2, 8, 0)

            resoutputline = 0
            ' With more than one subproject, the WBS column is hidden by giving it zero width, and
            ' assignment rows skip the task lookup, so columns 2 to 4 stay empty.
            If ObjProject.Subprojects.Count > 1 Then
                ObjMilestones.setcolumnwidth(2, 0)

            End If

            ' The escape state is cleared before the loop, so the per-resource check starts from a
            ' reset state.
            ObjMilestones.ResetEscapeKey()
        Catch ex As Exception
            Logerrormessage("E3", "resourcevariance")
        End Try

        For Each objresource In ObjProject.Resources
            Try
                ' The escape check runs once per resource, not per assignment. Leaving here skips
                ' the final refresh, the restore of column 13 and setting errortext to "finish".
                If Checkforescapekey(ObjProject, ObjMilestones) = True Then
                    Exit Sub
                End If

                ' A Nothing entry is skipped before output is incremented, so it uses no row.
                If objresource Is Nothing Then Continue For
                output = output + 1
                ObjMilestones.putcell(output, 1, objresource.Name)
                With objresource

                    ObjMilestones.putcell(output, 2, " ")
                    ' Work and baseline work are formatted with mode 1, and the variance with mode
                    ' 2.
                    tempdoublevar = Smartobjecttostringtodouble2(.Work)
                    ObjMilestones.putcell(output, 11, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))
                    ObjMilestones.setoutlinelevel(output, 2)
                    tempdoublevar = Smartobjecttostringtodouble2(.BaselineWork)
                    ObjMilestones.putcell(output, 12, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))
                    tempdoublevar = Smartobjecttostringtodouble2(.WorkVariance)
                    ObjMilestones.putcell(output, 13, GetWorkString(tempdoublevar, 2, ObjProject, ObjMilestones))
                    objassn = .Assignments

                    For Each Tassn In objassn
                        taskname = Tassn.TaskName
                        taskid = Tassn.TaskID
                        tasksunique = Tassn.TaskUniqueID
                        taskstart = Tassn.Start
                        taskfinish = Tassn.Finish
                        output = output + 1
                        ObjMilestones.putcell(output, 1, taskname)
                        If ObjProject.Subprojects.Count <= 1 Then
                            ' The task is looked up by TaskID when the resource pool name differs
                            ' from the project's full name, and by TaskUniqueID when they match.
                            If ObjProject.ResourcePoolName <> ObjProject.FullName Then

                                TS = ObjProject.Tasks.Item(taskid)

                            Else
                                TS = ObjProject.Tasks.Item(tasksunique)
                            End If
                            ' Column 4 is filled only when both configured fields are not "none".
                            ' Column 3 needs only the first.
                            If FinishSymbolTextLine1 <> "none" Then
                                colvalue = GetTaskValue(TS, FinishSymbolTextLine1, ObjProject, ObjMilestones)
                                ObjMilestones.putcell(output, 3, colvalue)

                                If FinishSymbolTextLine2 <> "none" Then
                                    colvalue = GetTaskValue(TS, FinishSymbolTextLine2, ObjProject, ObjMilestones)
                                    ObjMilestones.putcell(output, 4, colvalue)
                                End If
                            End If
                            x = 1
                            ObjMilestones.putcell(output, 2, TS.WBS)
                        End If
                        Call ObjMilestones.setoutlinelevel(output, 3)
                        ' If CDate fails here or any later step throws, control jumps to the outer
                        ' Catch. The rest of this resource's assignments are then dropped, and
                        ' resoutputline is not incremented.
                        ObjMilestones.AddSymbol(output, FormatTheDateStringShort(ObjMilestones, CDate(taskstart)), 3, 2, 2)
                        ObjMilestones.AddSymbol(output, FormatTheDateStringShort(ObjMilestones, CDate(taskfinish)), 4)
                        tempdoublevar = Smartobjecttostringtodouble2(Tassn.Work)
                        ObjMilestones.putcell(output, 11, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))
                        tempdoublevar = Smartobjecttostringtodouble2(Tassn.BaselineWork)
                        ObjMilestones.putcell(output, 12, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))
                        tempdoublevar = Smartobjecttostringtodouble2(Tassn.WorkVariance)
                        ObjMilestones.putcell(output, 13, GetWorkString(tempdoublevar, 2, ObjProject, ObjMilestones))
                        ObjMilestones.settasklinegrid(output, 0, 8, 1)
                        ObjMilestones.settasklinegrid(output, 1, 8, 1)
                        ObjMilestones.settasklinegrid(output, 2, 8, 1)
                        CommonFunctions.Refreshstatusform("row: " & output, ObjMilestones)

                    Next Tassn
                End With
                ' resoutputline counts only resources processed without an exception. When it
                ' stays at 0, the "No Resources" message is shown.
                resoutputline = resoutputline + 1
            Catch ex As Exception
                Logerrormessage("E4", "resourcevariance")
            End Try
        Next objresource

        Try
            ObjMilestones.setcolumnproperty(13, "SmartColumn", "Values")

            ' The final row count is handed to SetDateHeadingsR.
            currentrowvar = output
            SetDateHeadingsR(currentrowvar, ObjMilestones)
            ObjMilestones.setcolumnproperty(2, "ColumnHeadingLine1", "WBS")
            ObjMilestones.setcolumnproperty(2, "ColumnHeadingLine2", "")

            Call MPCAltezo.Refreshmilestones(ObjProject, ObjMilestones)
            If resoutputline < 1 Then ObjMilestones.DisplayMessageBox("No Resources in this Project")
        Catch ex As Exception
            Logerrormessage("E5", "resourcevariance")
        End Try

        ' This refresh runs even when the heading steps above threw. On success the grid is
        ' refreshed twice.
        Call MPCAltezo.Refreshmilestones(ObjProject, ObjMilestones)
        ObjMilestones.KeepScheduleOpen()

        ' ObjMilestones is passed ByVal, so this clears only the local reference, not the caller's
        ' variable.
        ObjMilestones = Nothing
        errortext = "finish"
    End Sub
End Module
