' Fills a milestones chart tied to a Microsoft Project file with one outline-level-1 row per
' resource, showing its name, cost and formatted work. Rows for resources that have any
' assignments get two symbols, at the project start date and at the project finish date. A
' resource view and column alignment are set up first. Each resource is written inside its own
' Try, so a failure is logged and the loop goes on to the next one. Date headings are then built
' from the last row written, and the shared exit point refreshes the chart and keeps the schedule
' open.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject

Partial Module MPCResourceGraphs

    Public Sub ResourceSummary( _
                        ByVal ObjProject As Project, _
                        ByVal ObjMilestones As Object)

        Dim resource As Resource
        Dim resourcerow As Integer
        Dim assdone As Integer
        Dim ass As MSProject.Assignment
        Dim scaleposn As Integer


        FNname = "ResourceSummary"
        With ObjMilestones
            scaleposn = 0
            resourcerow = 0
            ' Errortext moves from "start" to "finish" only when the exit point is reached.
            errortext = "start"
            tasks = ObjProject.Tasks
            resourcename = .getresourcename
            Try
                ApplyAResourceView(ObjProject, ObjMilestones)
            Catch ex As Exception
                Logerrormessage("E1", "ResourceSummary")
            End Try
            Try
                SetResourceValuesetAlignment(ObjMilestones)

                .setcolumnwidth(7, 1.2)

                assdone = 0

                bGettingAssignmentData = True

            Catch ex As Exception
                Logerrormessage("E1", "ResourceSummary")
            End Try
            For Each resource In ObjProject.Resources
                Try
                    If Not resource Is Nothing Then
                        ' The escape key returns at once and skips the exit point's refresh and
                        ' KeepScheduleOpen, unlike the bcanceltasks jump below.
                        If Checkforescapekey(ObjProject, ObjMilestones) = True Then
                            Return
                        End If
                        If bcanceltasks = True Then GoTo ExitPoint
                        assdone = assdone + 1 ' PUT Resource name on first row
                        resourcerow = resourcerow + 1
                        .putcell(resourcerow, 1, " " & resource.Name)

                        .putcell(resourcerow, 11, resource.Cost)
                        tempdoublevar = Smartobjecttostringtodouble2(resource.Work)

                        .putcell(resourcerow, 12, GetWorkString(tempdoublevar, 1, ObjProject, ObjMilestones))

                        .setoutlinelevel(resourcerow, 1)
                        ' Draw line Under row
                        .settasklinegrid(resourcerow, 0, 8, 0)
                        .settasklinegrid(resourcerow, 1, 8, 0)
                        .settasklinegrid(resourcerow, 2, 8, 0)

                        scaleposn = resourcerow

                        .setcolumnproperty(1, "Indent", 0.1)
                        .setcolumnproperty(1, "TextAlign", 0)
                        .setcolumnproperty(12, "ColumnHeadingLine1", "Work")
                        .setcolumnproperty(11, "ColumnHeadingLine1", "Cost")

                        asscount = 0 ' number of assignments for this resource

                        ' The loop only counts assignments, and taskstart and taskfinish are left
                        ' holding the last assignment's start and finish.
                        For Each ass In resource.Assignments
                            taskstart = ass.Start
                            taskfinish = ass.Finish
                            asscount = asscount + 1
                        Next ass ' Assignments

                        ' The symbols use the project dates, not the assignment dates, so a
                        ' resource with three assignments gets the same two symbols as one with a
                        ' single assignment.
                        If Not asscount = 0 Then
                            .AddSymbol(resourcerow, FormatTheDateStringShort(ObjMilestones, ProjectStartDate), 3, 2, 2)

                            .AddSymbol(resourcerow, FormatTheDateStringShort(ObjMilestones, ProjectFinishDate), 3)
                        End If
                    End If ' resource
                Catch ex As Exception
                    Logerrormessage("E3", "ResourceSummary")
                End Try


            Next resource

            ' Scaleposn is the last resource row written, or 0 if no row was written.
            SetDateHeadingsR(scaleposn, ObjMilestones)

            Refreshmilestones(ObjProject, ObjMilestones)

            ' Assdone counts the non-null resources reached, so zero shows the message and skips
            ' the column layout.
            If assdone < 1 Then
                .DisplayMessageBox("No Resources in this Project")
                GoTo ExitPoint
            End If
            ' Zero width hides columns 2 to 10, including column 7 widened earlier, which leaves
            ' the name column and the cost and work columns 11 and 12 visible.
            For x = 2 To 10
                .setcolumnwidth(x, 0)
            Next x
            .setcolumnproperty(1, "Textalign", 1)
            .setcolumnproperty(1, "ColumnHeadingLine1", "Resource")
            .setcolumnproperty(1, "ColumnHeadingLine2", "")
            .setcolumnwidth(1, 2)
            .Refresh()

ExitPoint:
            ' On the normal path this is a second refresh, and it is also where both the
            ' no-resources and the cancel jumps end up.
            Refreshmilestones(ObjProject, ObjMilestones)
            .KeepScheduleOpen()
            errortext = "finish"
        End With
    End Sub


End Module
