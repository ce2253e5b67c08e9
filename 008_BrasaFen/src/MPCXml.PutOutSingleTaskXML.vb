' Writes one schedule task from parsed XML arrays into a late-bound chart object, one row per
' task. PutOutSingleTaskXML handles each task: it tracks the deepest outline level, fills the
' row's tag cells, and picks a symbol writer by template name. It then fills either the
' earned-value cells or the ordinary columns through PutOutColumnValuesxml, and finishes by
' updating status text and page breaks. PutOutColumnValuesxml ends by calling
' PutOutSpecialIndicatorColumnsXML, which sends P6 XML input to PutOutCostScheduleStoplightP6.
' Progress lives in shared MPCWizMain and MPCMain fields such as currenttask, currentpage and
' errortext.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.Office.Interop.MSProject.Constraint
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices.Marshal
Imports System.Reflection

Partial Public Module MPCXml

    ''' <summary>
    ''' ntask indexes the xml* arrays, while the chart row is MPCWizMain.currenttask. taskno is
    ''' ByRef and, outside the earned-value branch, is overwritten with currenttask so the caller
    ''' sees the row actually used.
    ''' </summary>
    Public Sub PutOutSingleTaskXML(ByVal ntask As Integer, ByRef taskno As Integer, ByVal ObjMilestones As Object)
        Dim statustext As String
        Dim milestones As Object = ObjMilestones
        MPCWizMain.FNname = "PutOutSingleTask"
        MPCMain.errortext = "start, taskno: " & CStr(taskno)
        PollCancel(ObjMilestones)
        Dim errmsg As String
        Try
            ' A task with an empty name jumps straight to finishtask, so no row is written for it.
            ' If this first block throws, the error is logged and the second block still runs.
            If xmlTaskName(ntask) = "" Then
                GoTo finishtask
            End If
            ' Keeps a running maximum, so useroutlinelevel only ever rises across calls.
            If xmlOutlineLevel(ntask) > MPCWizMain.useroutlinelevel Then
                MPCWizMain.useroutlinelevel = xmlOutlineLevel(ntask)
            End If
        Catch ex As Exception
            errmsg = "E1 - task number: " & CStr(ntask)
            MPCWizFns.Logerrormessage(errmsg, "PutOutSingleTask")
        End Try
        Try
            symbolcount = 0
            MPCMain.errortext = "PutCell 1"
            UniqueidstringXML = GetTaskValuexml(ntask, MPCMain.projectrefreshvariable, ObjMilestones)
            Putouttaskcelltagsxml(MPCWizMain.currenttask, ntask, ObjMilestones)
            MPCAltezo.SetFixOutlineLevel((MPCWizMain.currenttask), CShort(xmlOutlineLevel(ntask)), Nothing, ObjMilestones)
            MPCMain.lastoutlinelevel = xmlOutlineLevel(ntask)
            milesdatestring = CStr(xmlStartDate(ntask))
            milesdatestring = MPCWizFns.FormatTheDateString2(ObjMilestones, xmlStartDate(ntask))
            MPCWizMain.ptemplatename = MPCWizFns.FixedUpText(MPCWizMain.ptemplatename)
            ' The template name is passed through FixedUpText before matching. Any name whose
            ' first seven characters are "roadmap" uses the road map writer, and only the exact
            ' name "aheadbehindschedule" uses the ahead/behind writer. Every other name gets a
            ' single row of symbology.
            If Left(MPCWizMain.ptemplatename, 7) = "roadmap" Then
                PutOutRoadMapXML(ntask, taskno, ObjMilestones)
            ElseIf MPCWizMain.ptemplatename = "aheadbehindschedule" Then
                PutOutAheadBehindXML(ntask, taskno, ObjMilestones)
            Else
                PutOutSingleRowOfSymbologyXML(ntask, taskno, ObjMilestones)
            End If
            GetSuccessorsXML(ntask, ObjMilestones)
            ' Earned-value charts on the graphonschedule template fill cost cells instead of the
            ' normal columns. Columns 12, 13 and 14 hold ACWP, BCWP and BCWS, column 2 holds cost
            ' variance and column 3 holds schedule variance.
            If MPCWizMain.majortypestring = "earnedvalue" And MPCWizMain.ptemplatename = "graphonschedule" Then
                If MPCMain.bIsFileP6XML Then
                    Dim act As MPCP6Xml.P6Activity = P6RowActivity(ntask)
                    If act IsNot Nothing AndAlso act.HasEv Then
                        milestones.putcell(MPCWizMain.currenttask, 12, act.Acwp)
                        milestones.putcell(MPCWizMain.currenttask, 13, act.Bcwp)
                        milestones.putcell(MPCWizMain.currenttask, 14, act.Bcws)
                        ' The second section of the format string applies to negatives. For
                        ' example, Bcwp 100 and Acwp 150 give -50, which prints as "($50.00)".
                        milestones.putcell(MPCWizMain.currenttask, 2, Format(act.Bcwp - act.Acwp, "$#,##0.00;($#,##0.00)"))
                        milestones.putcell(MPCWizMain.currenttask, 3, Format(act.Bcwp - act.Bcws, "$#,##0.00;($#,##0.00)"))
                    End If
                Else
                    ' Only leaf tasks, those with no outline children, get the raw baseline cost
                    ' and earned-value cells.
                    If MPCWizMain.TS.OutlineChildren.Count = 0 Then
                        milestones.putcell(MPCWizMain.currenttask, 11, MPCWizMain.TS.BaselineCost)
                        milestones.putcell(MPCWizMain.currenttask, 12, MPCWizMain.TS.ACWP)
                        milestones.putcell(MPCWizMain.currenttask, 13, MPCWizMain.TS.BCWP)
                        milestones.putcell(MPCWizMain.currenttask, 14, MPCWizMain.TS.BCWS)
                    End If
                    ' Both branches pass a non-negative number to Format, so the sign is not
                    ' shown. A variance of -250 is written as "$250.00".
                    If xmlCV(ntask) >= 0 Then
                        milestones.putcell(MPCWizMain.currenttask, 2, Format(xmlCV(ntask), "$#,##0.00;($#,##0.00)"))
                    Else
                        milestones.putcell(MPCWizMain.currenttask, 2, Format(Math.Abs(xmlCV(ntask)), "$#,##0.00;($#,##0.00)"))
                    End If
                    If xmlSV(ntask) >= 0 Then
                        milestones.putcell(MPCWizMain.currenttask, 3, Format(xmlSV(ntask), "$#,##0.00;($#,##0.00)"))
                    Else
                        milestones.putcell(MPCWizMain.currenttask, 3, Format(Math.Abs(xmlSV(ntask)), "$#,##0.00;($#,##0.00)"))
                    End If
                End If
            Else
                taskno = MPCWizMain.currenttask
                PutOutColumnValuesxml(ntask, taskno, ObjMilestones)
            End If
            ' The "Of:" total is shown only while the row count exceeds the current task number.
            If MPCMain.numberofrows > MPCWizMain.currenttask Then
                statustext = "Task: " & CStr(MPCWizMain.currenttask) & " Of: " & CStr(MPCMain.numberofrows)
            Else
                statustext = "Task: " & CStr(MPCWizMain.currenttask)
            End If
            CommonFunctions.Refreshstatusform(statustext, ObjMilestones)
            MPCWizMain.LinesPerPage = MPCWizFns.SmartStringToInt(CStr(milestones.getlinesperpage()), 10)
            MPCWizMain.currentrow = MPCWizMain.currenttask
            ' A reported lines-per-page below 3 is replaced with 12 before it is used as a divisor
            ' for pagination.
            If MPCWizMain.LinesPerPage < 3 Then
                MPCWizMain.LinesPerPage = 12
            End If
            ' Math.Floor drops the fraction. With 12 lines per page, tasks 6 and 7 give 0.5 and
            ' 0.58, which both become 0, so page 1. Task 12 gives 1, so page 2.
            MPCMain.newPage = CInt(Math.Floor(MPCWizMain.currenttask / MPCWizMain.LinesPerPage)) + 1
            ' When the task moves onto a later page, a two-space text goes into column 1 of the
            ' next row, and currentpage is advanced so this happens once per page.
            If MPCMain.newPage > MPCMain.currentpage Then
                milestones.putcell(MPCWizMain.currenttask + 1, 1, "  ")
                MPCMain.currentpage = MPCMain.newPage
            End If
            MPCWizFns.Setcorrectpagenumber(MPCWizMain.currenttask, ObjMilestones)
            ' This template is drawn in addition to the symbology chosen earlier, and only after
            ' pagination has been updated.
            If MPCWizMain.ptemplatename = "evspipercentagebar" Then
                PutOutSpiPercentageBarXML(ntask, taskno, ObjMilestones)
            End If
        Catch ex As Exception
            errmsg = "E2 - task number: " & CStr(ntask)
            MPCWizFns.Logerrormessage(errmsg, "PutOutSingleTask")
        End Try
' Reached both after normal processing and from the empty-name skip.
finishtask:
        MPCMain.errortext = "finish"
        milestones = Nothing
    End Sub

    ''' <summary>
    ''' For P6 XML input only the P6 stoplight templates are handled, then the sub exits. Otherwise
    ''' variances come from the xml* arrays, and only the costandschedulestoplight template writes
    ''' anything here.
    ''' </summary>
    Public Sub PutOutSpecialIndicatorColumnsXML(ByRef ntask As Integer, ByRef taskno As Integer, ByVal ObjMilestones As Object)
        Dim costover As Boolean = False
        MPCWizMain.FNname = "PutOutSpecialIndicatorColumnsXML"
        Try
            Dim scheduleahead As Boolean
            Dim costvariance As Double
            Dim datevariance As Double
            Dim statusflag As String
            Dim act As MPCP6Xml.P6Activity
            Dim iscritical As Boolean
            Dim percentcomplete As Double
            If MPCMain.bIsFileP6XML Then
                If MPCWizMain.ptemplatename = "costandschedulestoplight" Then
                    PutOutCostScheduleStoplightP6(ntask, taskno, ObjMilestones)
                End If
                If MPCWizMain.ptemplatename = "stoplightvariety" Then
                    act = P6RowActivity(ntask)
                    If act IsNot Nothing Then
                        ObjMilestones.putcell(taskno, 15, MPCP6Xml.P6ScheduleStatus(MPCP6Xml.P6Data, act))
                    End If
                End If
                Exit Sub
            End If
            ' A positive cost variance means actual cost exceeds baseline cost. The date variance
            ' is baseline finish minus finish in days, so a finish on day 10 against a baseline of
            ' day 12 gives 2, which counts as ahead.
            costvariance = xmlActualCost(ntask) - xmlBaselineCost(ntask)
            datevariance = DateDiff("d", xmlFinishDate(ntask), xmlBaselineFinishDate(ntask))
            If datevariance > 0 Then
                scheduleahead = True
            Else
                scheduleahead = False
            End If
            iscritical = xmlISCritical(ntask)
            percentcomplete = xmlPercentComplete(ntask)
            If MPCWizMain.ptemplatename = "costandschedulestoplight" Then
                If costvariance > 0 Then
                    costover = True
                End If
                If datevariance > 0 Then
                    scheduleahead = True
                End If
                ' Column 11 gets "4" at exactly 100 percent complete, "1" when over cost and
                ' ahead, "3" when within cost and not ahead, and "2" otherwise.
                statusflag = "2"
                If xmlPercentComplete(ntask) = 100 Then
                    statusflag = "4"
                Else
                    If costover And scheduleahead Then
                        statusflag = "1"
                    End If
                    If Not scheduleahead And Not costover Then
                        statusflag = "3"
                    End If
                End If
                ObjMilestones.putcell(taskno, 11, statusflag)
            End If
        Catch ex As Exception
            Dim errmsg As String = "E1 - task: " & CStr(taskno)
            MPCWizFns.Logerrormessage(errmsg, "PutOutSpecialIndicatorColumnsXML")
        End Try
    End Sub

    ''' <summary>
    ''' The P6 variant uses its own rules. Planned cost stands in when there is no baseline cost,
    ''' and planned finish stands in when there is no baseline finish. PercentComplete is scaled by
    ''' 100, so an input of 1.0 reaches the "4" flag. Here "1" means both cost and schedule are fine
    ''' and "3" means both fail, with "2" otherwise.
    ''' </summary>
    Private Sub PutOutCostScheduleStoplightP6(ByVal ntask As Integer, ByVal taskno As Integer, ByVal ObjMilestones As Object)
        Dim act As MPCP6Xml.P6Activity = P6RowActivity(ntask)
        Dim plannedcost As Double
        Dim costok As Boolean
        Dim finishdate As Date
        Dim baselinefinish As Date
        If act IsNot Nothing Then
            Try
                Dim pctcomplete As Double = act.PercentComplete * 100
                plannedcost = If(act.HasBaselineCost, act.BaselineCost, act.PlannedCost)
                costok = act.ActualCost - plannedcost <= 0
                ' finishdate is only compared when this returns True. If either the finish or the
                ' baseline is missing, the schedule counts as fine.
                Dim hasfinish As Boolean = MPCP6Xml.P6RowBestFinish(act, finishdate)
                Dim hasbaseline As Boolean = False
                If act.HasBaselineFinish Then
                    baselinefinish = act.BaselineFinish
                    hasbaseline = True
                ElseIf act.HasPlannedFinish Then
                    baselinefinish = act.PlannedFinish
                    hasbaseline = True
                End If
                Dim scheduleok As Boolean = True
                If hasfinish Then
                    If hasbaseline Then
                        ' A finish on the baseline day gives 0, which still counts as on schedule.
                        ' A finish one day late gives -1, which does not.
                        scheduleok = DateDiff("d", finishdate, baselinefinish) >= 0
                    End If
                End If
                Dim statusflag As String = "2"
                If pctcomplete >= 100 Then
                    statusflag = "4"
                ElseIf costok AndAlso scheduleok Then
                    statusflag = "1"
                ElseIf Not scheduleok AndAlso Not costok Then
                    statusflag = "3"
                End If
                ObjMilestones.putcell(taskno, 11, statusflag)
            Catch ex As Exception
                Dim errmsg As String = "E1 - task: " & CStr(taskno)
                MPCWizFns.Logerrormessage(errmsg, "PutOutCostScheduleStoplightP6")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Scans chart columns 1 to 20 and skips any whose ColumnTag is empty. Each column has its own
    ''' Try, so one failing column is logged and the rest are still written.
    ''' </summary>
    Public Sub PutOutColumnValuesxml(ByVal xmltaskno As Integer, ByRef taskno As Integer, ByVal ObjMilestones As Object)
        Dim cellvalue As String
        Dim columntag As String
        Dim columncount As Integer
        Dim columnno As Integer
        Dim milestones As Object = ObjMilestones
        MPCWizMain.FNname = "PutOutColumnValuesxml"
        MPCMain.errortext = "Start"
        MPCMain.errortext = "taskno: " & CStr(taskno)
        columncount = 0
        For columnno = 1 To 20
            Try
                columntag = CStr(milestones.getcolumnproperty(columnno, "ColumnTag"))
                If columntag > "" Then
                    MPCMain.errortext = "column 1, taskno: " & CStr(MPCWizMain.currentrow) & " columnleft1: " & MPCWizMain.ColumnLeft(1)
                    cellvalue = GetTaskValuexml(xmltaskno, columntag, ObjMilestones)
                    ' Tags "leave" and "special" are still evaluated by GetTaskValuexml but are
                    ' never written to a cell.
                    If columntag <> "leave" And columntag <> "special" Then
                        MPCTasks.PutTaggedCell(ObjMilestones, taskno, columnno, cellvalue, False)
                    End If
                    columncount = columncount + 1
                End If
            Catch ex As Exception
                Dim errmsg As String = "E1 - taskno: " & CStr(taskno)
                MPCWizFns.Logerrormessage(errmsg, "PutOutColumnValuesxml")
            End Try
        Next
        ' Resource charts skip the indicator columns entirely.
        If MPCWizMain.majortypestring <> "resource" Then
            PutOutSpecialIndicatorColumnsXML(xmltaskno, taskno, ObjMilestones)
        End If
        ' P6 stoplight cells are filled only when the stoplight option equals 1 and a stoplight
        ' column number of at least 1 has been set.
        If MPCMain.bIsFileP6XML AndAlso MPCWizMain.ganttaddstoplightcolumn = 1 AndAlso MPCMain.StoplightColumnnumber >= 1 Then
            FillP6StoplightCells(xmltaskno, taskno, ObjMilestones)
        End If
        MPCMain.errortext = "finish"
        milestones = Nothing
    End Sub

End Module
