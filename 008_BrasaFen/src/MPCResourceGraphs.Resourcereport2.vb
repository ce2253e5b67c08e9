' Fills a milestone chart object with one row per task of a Microsoft Project plan, followed by
' one row for each resource assignment on that task. Each row shows work in days and percent
' complete, and assignment rows also get start and finish symbols. A first pass over the tasks
' counts them for the status text, and a second pass writes the rows. The second pass stops early
' on the escape key or when MPCMain.bCancelTasks is set.
Imports MSProject = Microsoft.Office.Interop.MSProject

Partial Module MPCResourceGraphs

    Public Sub Resourcereport2(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim objmytask As MSProject.Task
        Dim objmyassignment As MSProject.Assignment
        Dim tstring As String

        Dim tlevel As Integer

        Dim nrow As Integer
        Dim ntasklinecount As Integer

        With ObjMilestones
            nrow = 0
            MPCWizMain.FNname = "resourcereport2"
            tlevel = 0
            ntasklinecount = 0

            ' Blank task rows come back as Nothing, so only real tasks are counted; this count is
            ' the total shown as "of" in the second pass.
            For Each objmytask In ObjProject.Tasks
                If Not objmytask Is Nothing Then
                    ntasklinecount += 1
                    tstring = "Scanning task: " & ntasklinecount
                    CommonFunctions.Refreshstatusform(tstring, ObjMilestones)
                    If objmytask.OutlineLevel > tlevel Then
                        tlevel = objmytask.OutlineLevel
                    End If
                End If
            Next objmytask

            For Each objmytask In ObjProject.Tasks
                ' Escape returns at once and skips keepscheduleopen, while the cancel flag jumps
                ' to GetOut so that call still runs.
                If MPCWizMain.Checkforescapekey(ObjProject, ObjMilestones) = True Then
                    Exit Sub
                End If

                If MPCMain.bCancelTasks Then
                    GoTo GetOut
                End If

                If Not objmytask Is Nothing Then
                    nrow = nrow + 1
                    tstring = "Task: " & nrow & " of: " & ntasklinecount
                    CommonFunctions.Refreshstatusform(tstring, ObjMilestones)
                    .putcell(nrow, 1, objmytask.Name)
                    ' Work is held in minutes, so dividing by 480 gives eight-hour days, e.g. 960
                    ' minutes is written as "2 Days".
                    .putcell(nrow, 12, objmytask.Work / 480 & " Days") 'budget work
                    .putcell(nrow, 13, objmytask.ActualWork / 480 & " Days") 'actual work
                    .putcell(nrow, 14, CStr(objmytask.PercentComplete)) 'percent work
                    .setoutlinelevel(nrow, CStr(CInt(objmytask.OutlineLevel)))

                    ' Each assignment advances nrow, so the rows run as task, its assignments,
                    ' then the next task.
                    For Each objmyassignment In objmytask.Assignments
                        nrow += 1
                        .putcell(nrow, 11, objmyassignment.ResourceName) 'resource names
                        .putcell(nrow, 12, objmyassignment.Work / 480 & " Days") 'assignment work
                        .putcell(nrow, 13, objmyassignment.ActualWork / 480 & " Days") 'actual assignment work
                        .putcell(nrow, 14, CStr(objmyassignment.PercentWorkComplete)) 'percent assignment work
                        taskstart = CStr(objmyassignment.Start)
                        taskfinish = CStr(objmyassignment.Finish)
                        .AddSymbol(nrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, CDate(taskstart)), 3, 2, 2)
                        .AddSymbol(nrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, CDate(taskfinish)), 3)
                        ' Assignment rows sit one outline level below their task, e.g. a level-2
                        ' task gives level-3 assignment rows.
                        .setoutlinelevel(nrow, objmytask.OutlineLevel + 1)
                        taskstart = CStr(objmyassignment.ActualStart)
                        Dim taskstartvariant As String = LCase(objmyassignment.ActualFinish.GetType.Name)
                        Dim taskfinishvariant As String = LCase(objmyassignment.ActualStart.GetType.Name)
                        taskfinish = CStr(objmyassignment.ActualFinish)

                        If Not taskstart Is Nothing And Not taskfinish Is Nothing Then
                            ' Actual-date symbols are added only when neither type name read above
                            ' is "string", so assignments failing that check show planned dates
                            ' only.
                            If taskstartvariant <> "string" And taskfinishvariant <> "string" Then
                                .AddSymbol(nrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, CDate(taskstart)), 7, 4, 4)
                                .AddSymbol(nrow, MPCWizFns.FormatTheDateStringShort(ObjMilestones, CDate(taskfinish)), 8)
                            End If
                        End If
                    Next objmyassignment
                End If
            Next objmytask
        End With

GetOut:
        ' Runs after the second pass finishes or when the cancel flag ends it.
        ObjMilestones.keepscheduleopen()
    End Sub

End Module
