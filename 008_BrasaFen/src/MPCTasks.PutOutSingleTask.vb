' Writes one Project task out as a row of the milestones chart object, at the row held in the
' module-level currenttask index. It gathers the task's successors, records the row's unique id
' and path, builds a comma-joined successor list, and writes tag cells and the outline level. It
' then hands off to a row renderer chosen by ptemplatename. For the earned-value graph template it
' also fills cost cells, and it then writes cost and schedule stoplight codes, refreshes the
' status form and starts a new page when the row crosses a page boundary. A failure in the
' earned-value, stoplight or status blocks is logged and jumps to FinishUp, which skips every
' later step.
Option Explicit On

Imports MSP = Microsoft.Office.Interop.MSProject
Partial Public Module MPCTasks

    Public Sub PutOutSingleTask(ByRef tsk As MSP.Task, ByRef taskno As Integer, ByVal ObjProject As MSP.Project, ByVal ObjMilestones As Object)

        Dim temp As Integer
        Dim Outlinelevel As Integer
        FNname = "PutOutSingleTask"

        Logthis("1", "PutOutSingleTask", ObjMilestones)
        Dim statusstring As String
        Dim uniqueidstring As String
        errortext = "start, taskno: " & taskno
        numberofsuccessors = 0
        If tsk IsNot Nothing Then
            Outlinelevel = SmartStringToInt(CStr(tsk.OutlineLevel), 1)
            ' useroutlinelevel keeps a running maximum across calls, so it ends up holding the
            ' deepest outline level of any task written.
            If Outlinelevel > useroutlinelevel Then
                useroutlinelevel = Outlinelevel
            End If
            GetSuccessors(tsk, ObjProject, ObjMilestones)
            fullpathindex(currenttask) = fileindex
            UniqueID(currenttask) = GetTaskValue(tsk, projectrefreshvariable, ObjProject, ObjMilestones)

            GetTaskValue(tsk, projectrefreshvariable, ObjProject, ObjMilestones)
            Dim tempStr As String = GetTaskValue(tsk, "uniqueid", ObjProject, ObjMilestones)
            errortext = "PutCell 1"
            ' This reads the file path entry selected by fileindex before fullpath for this row is
            ' overwritten just below with the subproject name and unique id.
            fullpathonly(currenttask) = fullpath(fullpathindex(currenttask))
            'I believe ultimately what we want is the path to the subproject, followed backwards by the subproject name and '\' and the uniqueid_
            uniqueidstring = tempStr
            fullpath(currenttask) = Currentsubprojectname & "\" & uniqueidstring

            'add the successors if there are any
            tempstring = ""
            ' This joins at most five successors with commas, so nsuccessors of 3 gives
            ' "s1,s2,s3", and a count above five still stops at the fifth.
            If nsuccessors IsNot Nothing Then
                If nsuccessors(currenttask) > 0 Then
                    tempstring = tempstring & successor1(currenttask)
                End If
                If nsuccessors(currenttask) > 1 Then
                    tempstring = tempstring & "," & successor2(currenttask)
                End If

                If nsuccessors(currenttask) > 2 Then
                    tempstring = tempstring & "," & successor3(currenttask)
                End If

                If nsuccessors(currenttask) > 3 Then
                    tempstring = tempstring & "," & successor4(currenttask)
                End If
                If nsuccessors(currenttask) > 4 Then
                    tempstring = tempstring & "," & successor5(currenttask)
                End If

            End If
            PutOutTaskCellTags(currenttask, tsk, ObjProject, ObjMilestones)
            SetFixOutlineLevel(currenttask, tsk.OutlineLevel, ObjProject, ObjMilestones) 'need to fix the outline level
            ' The level is kept in lastoutlinelevel, where it stays after this call returns.
            lastoutlinelevel = SmartStringToInt(CStr(tsk.OutlineLevel), 1)
            milesdatestring = FormatTheDateStringShort(ObjMilestones, tsk.Start)
            hyperlinkstring = tsk.HyperlinkAddress
            ' A hyperlink of three characters or fewer is treated as absent and is not set on the
            ' row.
            If Len(hyperlinkstring) > 3 Then
                ObjMilestones.SetTasklineHyperlink(currenttask, hyperlinkstring)
            End If
            ' The template name is normalized before any comparison. Any name starting with
            ' "roadmap" goes to the roadmap renderer, "aheadbehindschedule" goes to the
            ' ahead/behind renderer, and every other name gets the standard symbology row.
            ptemplatename = FixedUpText(ptemplatename)
            If Left(ptemplatename, 7) = "roadmap" Then
                PutOutRoadMap(tsk, taskno, ObjProject, ObjMilestones)
            Else
                If ptemplatename = "aheadbehindschedule" Then
                    PutOutAheadBehind(tsk, taskno, ObjProject, ObjMilestones)
                Else
                    PutOutSingleRowOfSymbology(tsk, taskno, ObjProject, ObjMilestones)
                End If
            End If
            If majortypestring = "earnedvalue" And ptemplatename = "graphonschedule" Then
                Try

                    ' Baseline cost, ACWP, BCWP and BCWS go into cells 11 to 14 only for leaf
                    ' tasks, meaning tasks with no outline children.
                    If tsk.OutlineChildren.Count = 0 Then
                        ObjMilestones.putcell(currenttask, 11, tsk.BaselineCost)
                        ObjMilestones.putcell(currenttask, 12, tsk.ACWP)
                        ObjMilestones.putcell(currenttask, 13, tsk.BCWP)
                        ObjMilestones.putcell(currenttask, 14, tsk.BCWS)
                    End If
                Catch ex As Exception
                    Logerrormessage("E1", "putoutsingletask")
                    GoTo FinishUp
                End Try
                Try
                    ' Negative variances are written as their absolute value, so a CV of -1500
                    ' appears as "$1,500.00" with no sign or parentheses.
                    If tsk.CV >= 0 Then
                        ObjMilestones.putcell(currenttask, 2, Format(tsk.CV, "$#,##0.00;($#,##0.00)"))
                    Else
                        ObjMilestones.putcell(currenttask, 2, Format(Math.Abs(tsk.CV), "$#,##0.00;($#,##0.00)"))
                    End If
                    If tsk.SV >= 0 Then
                        ObjMilestones.putcell(currenttask, 3, Format(tsk.SV, "$#,##0.00;($#,##0.00)"))
                    Else
                        ObjMilestones.putcell(currenttask, 3, Format(Math.Abs(tsk.SV), "$#,##0.00;($#,##0.00)"))
                    End If
                Catch ex As Exception
                    Logerrormessage("E2", "putoutsingletask")
                    GoTo FinishUp
                End Try
            Else
                ' taskno is ByRef, so for every case other than the earned-value graph the caller
                ' gets currenttask back.
                taskno = currenttask
            End If
            Dim datesdiffer As Boolean
            datesdiffer = False
            If Not MDateChk(tsk.BaselineStart, ObjMilestones) Then datesdiffer = True
            Try
                'I'm not yet sure whether this applies to anything but the evgraphonschedule template
                If CostStoplightcolumn > -1 Then
                    temp = 1
                    If datesdiffer = True Then
                        temp = 2
                    Else

                        If tsk.BaselineCost < tsk.Cost Then
                            temp = 3
                        End If
                    End If
                    ObjMilestones.putcell(currenttask, CostStoplightcolumn, CStr(temp))
                End If
            Catch ex As Exception
                Logerrormessage("E3", "putoutsingletask")
                GoTo FinishUp
            End Try
            datesdiffer = False
            Try

                If ScheduleStopLightColumn > -1 Then
                    ' Schedule codes: 4 when the start fails MDateChk, 2 when the baseline start
                    ' fails it or the baseline finish equals the finish, 3 when the finish is
                    ' after the baseline finish, and 1 otherwise.
                    If Not MDateChk(tsk.Start, ObjMilestones) Then
                        temp = 4
                    Else
                        If Not MDateChk(tsk.BaselineStart, ObjMilestones) Then
                            datesdiffer = True
                            temp = 2
                        End If
                        If datesdiffer = False Then
                            ' Inside this branch the baseline start has already passed the check,
                            ' so only the finish comparison decides the code. Equal finishes give
                            ' 2, a finish one day after the baseline finish gives 3, and an
                            ' earlier finish gives 1.
                            If Not MDateChk(tsk.BaselineStart, ObjMilestones) Or tsk.BaselineFinish = tsk.Finish Then
                                temp = 2
                            Else
                                If tsk.Finish > tsk.BaselineFinish Then
                                    temp = 3
                                Else
                                    temp = 1
                                End If
                            End If
                        End If
                    End If
                    ObjMilestones.putcell(currenttask, ScheduleStopLightColumn, CStr(temp))
                End If
            Catch ex As Exception
                Logerrormessage("E4", "putoutsingletask")
                GoTo FinishUp
            End Try
            Try

                ' The total is shown only when numberofrows exceeds the current row, as in "Task:
                ' 5 Of: 20".
                If numberofrows > currenttask Then
                    statusstring = "Task: " & currenttask & " Of: " & numberofrows
                Else
                    statusstring = "Task: " & currenttask
                End If
                Refreshstatusform(statusstring, ObjMilestones)
                ' Lines per page is fetched from the chart only while the cached value is below 1.
                ' Once it is set, later calls reuse it, and 10 is passed as the fallback.
                If mLoopLinesPerPage < 1 Then mLoopLinesPerPage = SmartStringToInt(CStr(ObjMilestones.getlinesperpage), 10)
                LinesPerPage = mLoopLinesPerPage
            Catch ex As Exception
                Logerrormessage("E5", "putoutsingletask")
                GoTo FinishUp
            End Try
            Try
                currentrow = currenttask
                ' Any value below 3 is replaced by 12 before it is used as the page-size divisor.
                If LinesPerPage < 3 Then
                    LinesPerPage = 12
                End If
                ' Pages are 1-based. With 12 lines per page, task 23 gives Fix(1.92)+1 = 2 and
                ' task 24 gives 3, and a rise in the page number puts a blank cell in the next
                ' row's first column.
                newPage = SmarterC1INT(Fix((currenttask / LinesPerPage)) + 1)
                If newPage > currentpage Then
                    ObjMilestones.putcell(currenttask + 1, 1, "  ")
                    currentpage = newPage
                End If
                ' Both the timephased and plain SPI percentage-bar templates get this extra bar
                ' after the row has been rendered above. An error here is only logged, and control
                ' falls through to FinishUp.
                If ptemplatename = "evspipercentagebar(timephased)" Or ptemplatename = "evspipercentagebar" Then
                    PutOutSpiPercentageBar(tsk, taskno, ObjProject, ObjMilestones)
                End If
            Catch ex As Exception
                Logerrormessage("E6", "putoutsingletask")
            End Try
        End If

FinishUp:
        errortext = "finish"
    End Sub

End Module
