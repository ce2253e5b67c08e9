' Builds a resource-by-assignment grid from an MS Project plan and writes it through a late-bound
' milestones object. Resourcegraph1 switches to a Gantt view to capture the selected tasks, then
' expands all outline tasks and switches to a resource view. For each resource that passes the
' template filter, it writes a level-1 row, followed by one level-2 row per assignment with start
' and finish symbols. Rows are numbered by the running counter currow, and the final date headings
' are sized from lastrow. Errors in each stage are logged with a short code and processing
' continues.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Interaction
Partial Module MPCResourceGraphs
    ''' <summary>
    ''' Module-level scratch values shared by routines in this module; Resourcegraph1 overwrites
    ''' tempdoublevar, wbsstring and x, while its local taskname hides the module field of that
    ''' name.
    ''' </summary>
    Dim tempdoublevar As Double
    Dim dayspan As Integer
    Dim asscount As Integer
    Dim colvalue As String
    Dim totaltasks As Integer
    Dim taskname As String
    Dim taskstart As String
    Dim wbsstring As String
    Dim taskfinish As String
    Dim x As Integer

    Public Sub Resourcegraph1(ObjProject As MSProject.Project, ObjMilestones As Object)
        Dim count As Integer
        Dim currow As Integer
        Dim tresource As MSProject.Resource
        Dim closeelement As String
        Dim tassignment As MSProject.Assignment
        Dim assfinish As String
        Dim assstart As String
        Dim taskname As String
        Dim assuniqueid As Integer
        Dim mydefaultvalue As String = "singleresource"
        Dim pfhandlex As String = "none"
        ' The lookup key and pfhandlex (still "none" at this point) go to Getregistrysetting;
        ' pfhandlex is later reused to hold the error code passed to Logerrormessage.
        Dim defaultresname As String = Getregistrysetting(mydefaultvalue, pfhandlex)

        FNname = "resourcegraph1"
        Dim tspotmilestones As Object
        tspotmilestones = ObjMilestones
        Dim lastrow As Integer = 0
        ptemplatename = "singleresource"
        currow = 0

        FNname = "resourcegraph1"
        errortext = "start"


        ApplyAGanttView(ObjProject, ObjMilestones)


        ' The selection is read while the Gantt view is active, before the view is switched to
        ' resources below.
        tasks = ObjProject.Application.ActiveSelection.Tasks

        Try
            ObjProject.Application.OutlineShowAllTasks()
            ApplyAResourceView(ObjProject, ObjMilestones)

        Catch ex As Exception
            pfhandlex = "E1"
            Logerrormessage(pfhandlex, "resourcegraph1")
        End Try

        Try
            SetResourceValuesetAlignment(ObjMilestones)

            count = 0
            Refreshmilestones(ObjProject, ObjMilestones)


            tspotmilestones.ResetEscapeKey()
        Catch ex As Exception
            pfhandlex = "E4"
            Logerrormessage(pfhandlex, "resourcegraph1")
        End Try

        Try
            For Each tresource In ObjProject.Resources
                If IsNothing(tresource) = False Then

                    ' The filters depend on the shared ptemplatename: "overallocated" drops
                    ' resources that are not overallocated, and "singleresource" keeps only the
                    ' resource whose FixedUpText name equals the registry value.
                    If ptemplatename = "overallocated" And tresource.Overallocated = False Then
                        GoTo skipit
                    End If

                    If ptemplatename = "singleresource" And Not FixedUpText((tresource.Name)) = defaultresname Then GoTo skipit

                    ' Pressing escape returns at once, so the refresh and KeepScheduleOpen at the
                    ' end are not reached.
                    If Checkforescapekey(ObjProject, ObjMilestones) = True Then Exit Sub

                    ' count tallies resources that passed the filters; a total of zero triggers
                    ' the "no resources" message after the loop.
                    count = count + 1
                    Try
                        ' A resource with no assignments gets a single level-1 row with no grid
                        ' lines, and control jumps past all assignment handling.
                        If tresource.Assignments.Count > 0 Then
                            GoTo continuerow
                        Else
                            currow = currow + 1
                            tspotmilestones.putcell(currow, 1, " " & tresource.Name)
                            tspotmilestones.putcell(currow, 11, tresource.Cost)


                            ' Work is converted to a Double and then formatted by GetWorkString
                            ' into column 12; column 11 holds cost.
                            tempdoublevar = Smartobjecttostringtodouble2(tresource.Work)
                            tspotmilestones.putcell(currow, 12, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))

                            tspotmilestones.setoutlinelevel(currow, 1)

                            GoTo rowcountmanager
                        End If
                    Catch ex As Exception
                        pfhandlex = "E5"
                        Logerrormessage(pfhandlex, "resourcegraph1")
                    End Try
continuerow:
                    Try
                        currow = currow + 1

                        tspotmilestones.putcell(currow, 1, " " & tresource.Name)
                        tspotmilestones.putcell(currow, 11, tresource.Cost)


                        tempdoublevar = Smartobjecttostringtodouble2(tresource.Work)
                        tspotmilestones.putcell(currow, 12, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))

                        tspotmilestones.setoutlinelevel(currow, 1)

                        tspotmilestones.settasklinegrid(currow, 0, 8, 0)
                        tspotmilestones.settasklinegrid(currow, 1, 8, 0)
                        tspotmilestones.settasklinegrid(currow, 2, 8, 0)


                        ' lastrow is assigned only here, on header rows of resources that have
                        ' assignments.
                        lastrow = currow
                    Catch ex As Exception
                        pfhandlex = "E6"
                        Logerrormessage(pfhandlex, "resourcegraph1")
                    End Try

                    ''Apply Symbols


                    Try
                        For Each tassignment In tresource.Assignments
                            Try
                                If Checkforescapekey(ObjProject, ObjMilestones) = True Then Exit Sub
                                ' Cancelling jumps to 10101, leaving both loops and skipping the
                                ' empty-result check, the refresh and the roll-up.
                                If bcanceltasks = True Then GoTo 10101


                                assuniqueid = tassignment.TaskUniqueID
                                taskid = tassignment.TaskID
                                taskname = tassignment.TaskName
                                assuniqueid = tassignment.TaskUniqueID

                                assstart = tassignment.Start
                                assfinish = tassignment.Finish

                                ' Each assignment takes the next row; for example, a header at row
                                ' 4 with two assignments fills rows 5 and 6, so the next resource
                                ' starts at row 7.
                                currow = currow + 1


                                tspotmilestones.putcell(currow, 1, " " & taskname)


                                ' The task is looked up by TaskID so that GetTaskValue can read
                                ' the finish-symbol text fields.
                                TS = ObjProject.Tasks(tassignment.TaskID)

                                If FinishSymbolTextLine1 <> "none" Then
                                    bGettingAssignmentData = True
                                    closeelement = GetTaskValue(TS, FinishSymbolTextLine1, ObjProject, ObjMilestones)
                                    tspotmilestones.putcell(currow, 3, closeelement)
                                    If FinishSymbolTextLine2 <> "none" Then
                                        bGettingAssignmentData = True
                                        closeelement = GetTaskValue(TS, FinishSymbolTextLine2, ObjProject, ObjMilestones)
                                        tspotmilestones.putcell(currow, 4, closeelement)
                                    End If

                                End If

                                x = 1

                                assuniqueid = tassignment.TaskUniqueID

                                assuniqueid = tassignment.TaskUniqueID

                                ' When the project has subprojects, the WBS column is hidden by
                                ' setting its width to 0 instead of being filled.
                                If ObjProject.Subprojects.Count > 0 Then
                                    tspotmilestones.setcolumnwidth(2, 0)
                                Else

                                    wbsstring = GetWBSString(assuniqueid, taskid, ObjProject, ObjMilestones)

                                    tspotmilestones.putcell(currow, 2, wbsstring)

                                End If

                                tspotmilestones.setoutlinelevel(currow, 2)


                                ' The start date gets a symbol call with extra arguments (2, 2),
                                ' while the finish date uses the shorter form.
                                tspotmilestones.AddSymbol(currow, FormatTheDateStringShort(ObjMilestones, assstart), 3, 2, 2)

                                tspotmilestones.AddSymbol(currow, FormatTheDateStringShort(ObjMilestones, assfinish), 3)
                                tspotmilestones.putcell(currow, 11, CStr(tassignment.Cost))

                                tempdoublevar = Smartobjecttostringtodouble2(tassignment.Work)


                                tspotmilestones.putcell(currow, 12, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))

                                tspotmilestones.settasklinegrid(currow, 0, 8, 1)
                                tspotmilestones.settasklinegrid(currow, 1, 8, 1)
                                tspotmilestones.settasklinegrid(currow, 2, 8, 1)

                                CommonFunctions.Refreshstatusform("row: " & CStr(currow), ObjMilestones)
                            Catch ex As Exception
                                pfhandlex = "E6"
                                Logerrormessage(pfhandlex, "resourcegraph1")
                            End Try
                        Next
                    Finally

                    End Try
rowcountmanager:
                End If
skipit:
            Next
        Finally


        End Try

        ' Date headings are laid out using the last resource header row recorded above.
        SetDateHeadingsR(lastrow, ObjMilestones)


        Refreshmilestones(ObjProject, ObjMilestones)

        ' The message wording depends on whether the overallocated filter was in effect; both
        ' cases skip the final Refresh and roll-up.
        If count < 1 Then
            If Not ptemplatename = "overallocated" Then
                tspotmilestones.DisplayMessageBox("No Resources in this Project")
                GoTo 10101
            Else
                tspotmilestones.DisplayMessageBox("No Overallocated Resources in this Project")
                GoTo 10101
            End If
        End If


        tspotmilestones.Refresh()

        ' For the summary template, rows are rolled up to level 1 and the WBS column is hidden.
        If ptemplatename = "resourcesummary" Then
            tspotmilestones.RollUpTaskLines(1)
            tspotmilestones.setcolumnwidth(2, 0)
        End If



10101:
        Refreshmilestones(ObjProject, ObjMilestones)

        tspotmilestones.KeepScheduleOpen()
        ' The local late-bound reference is released once the schedule has been kept open.
        tspotmilestones = Nothing

    End Sub

End Module
