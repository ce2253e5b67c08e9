Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

Partial Public Module MPCCodedSummaryXML

    ''' <summary>
    ''' Coded Gantt Chart (codedganttchart, codedstatuscoloredbarchart): per code a title row
    ''' (outline level 1, with a summary bar 1-2 over the code's span when
    ''' iAddCodedGanttChartSummaryBar is 1), then one row per task (outline level 2) with its column
    ''' values and a start/finish bar: symbols 3-4 on connector row 2, or the status row's pair
    ''' for the status coloured chart; with baselines on, the baseline pair 5-6 on connector row 3.
    ''' </summary>
    Public Sub PutOutTasksCodedGanttChartXML(ByVal ObjMilestones As Object)
        ' crow is the toolbox colour row whose symbol pair and connector draw the task's bar.
        Dim r As Integer, line As Integer, n As Integer, c As Integer, crow As Integer
        Dim isStatus As Boolean = (FixedUpText(ptemplatename) = "codedstatuscoloredbarchart")
        FNname = "PutOutTasksCodedGanttChartXML"
        Try
            With ObjMilestones
                For r = 1 To Listmax
                    If Checkforescapekey(Nothing, ObjMilestones) Then Exit Sub
                    Refreshstatusform("Code " & r & " - " & Sectiontitles(r), ObjMilestones)
                    line = line + 1
                    CodedLaneHeader(ObjMilestones, line, r, Sectiontitles(r))
                    ' The summary bar needs both of the code's row dates to be valid dates.
                    If iAddCodedGanttChartSummaryBar = 1 AndAlso SmarterIsDate(Rowstartdates(r) & "") AndAlso SmarterIsDate(Rowfinishdates(r) & "") Then
                        ' n+2 is the index the summary finish takes after the start is added as
                        ' n+1.
                        n = SmartStringToInt(CStr(.getnumberofsymbolsinline(line)), 0)
                        CodedPutDate(ObjMilestones, line, Rowstartdates(r), 1, 1, n + 2, "", "")
                        CodedPutDate(ObjMilestones, line, Rowfinishdates(r), 2, 0, 0, "", "")
                        .refreshtask(line)
                    End If
                    For i As Integer = 1 To Numberofmilestones(r)
                        ' A task with no valid finish gets no row at all, even when its start is a
                        ' date.
                        If Not SmarterIsDate(Finishdates(r, i) & "") Then Continue For
                        line = line + 1
                        Setthecurrentpagefortask(line, ObjMilestones)
                        .setoutlinelevel(line, 2)
                        ' Only columns 1 to 20 that have a type and non-empty data for this task
                        ' are written.
                        For c = 1 To 20
                            If ColumnTypes(c) IsNot Nothing AndAlso Len(ColumnData(r, i, c) & "") > 0 Then .putcell(line, c, ColumnData(r, i, c))
                        Next c
                        crow = 2
                        ' A status row of 0 or below keeps the default row 2.
                        If isStatus AndAlso CodedStatusRow(r, i) > 0 Then crow = CodedStatusRow(r, i)
                        Dim s As String = If(SmarterIsDate(Startdates(r, i) & ""), Startdates(r, i), Finishdates(r, i))
                        ' The link index 2 relies on the start being symbol 1 of the new row, so
                        ' its finish is symbol 2.
                        CodedPutDate(ObjMilestones, line, s, MPCTasks.StartSymbolForColorRow(crow), crow, 2, "", GetSymbolTagString(Uniqueids(r, i), "start", "none", "none", "none", "none"))
                        n = CodedPutFinish(ObjMilestones, line, r, i, MPCTasks.StartSymbolForColorRow(crow) + 1, 0, 0)
                        ' The percent goes onto symbol 1, the start added above.
                        If Not isStatus Then .setsymbolproperty(line, 1, "Percent1Override", Percentcompletes(r, i))
                        If iShowBaseline = 1 AndAlso Not isStatus AndAlso SmarterIsDate(Baselinestartdates(r, i) & "") AndAlso SmarterIsDate(Baselinefinishdates(r, i) & "") Then
                            ' n is the finish's index, so the baseline start is n+1 and n+2 links
                            ' it to the baseline finish added next.
                            CodedPutDate(ObjMilestones, line, Baselinestartdates(r, i), 5, 3, n + 2, "", GetSymbolTagString(Uniqueids(r, i), "baselinestart", "none", "none", "none", "none"))
                            CodedPutDate(ObjMilestones, line, Baselinefinishdates(r, i), 6, 0, 0, "", GetSymbolTagString(Uniqueids(r, i), "baselinefinish", "none", "none", "none", "none"))
                        End If
                        .refreshtask(line)
                    Next i
                Next r
            End With
        Catch ex As Exception
            ' A failure on any task stops the rest of the chart after logging.
            Logerrormessage("E1", "PutOutTasksCodedGanttChartXML")
        End Try
    End Sub

End Module
