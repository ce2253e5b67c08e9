Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

Partial Public Module MPCCodedSummary

    ''' <summary>
    ''' Coded Finish Dates 2 (codedfinishdates2): as Coded Finish Dates, but a crowded code gets
    ''' more rows (ScatterRowsForLane, up to 4) and its finishes, in date order, are dealt round
    ''' the rows; only the code's first row carries the title.
    ''' </summary>
    Public Sub PutOutTasksCodedFinishDates2(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim r As Integer, line As Integer, n As Integer, lane As Integer, lanes As Integer
        Dim asOf As Date = CodedAsOfDate(ObjMilestones)
        ' Both start at the opposite extreme, so the first finish date read replaces each of them.
        Dim first As Date = Date.MaxValue, last As Date = Date.MinValue
        FNname = "PutOutTasksCodedFinishDates2"
        Try
            For r = 1 To Listmax
                For Each i As Integer In FinishDateOrder(r, Numberofmilestones(r))
                    ' This first pass covers every code, so every code's row count is judged
                    ' against one chart-wide date range.
                    If CDate(Finishdates(r, i)) < first Then first = CDate(Finishdates(r, i))
                    If CDate(Finishdates(r, i)) > last Then last = CDate(Finishdates(r, i))
                Next
            Next r
            ' A single shared finish date, or no finishes at all, gives 0; finishes on the 1st and
            ' the 31st of a month give 30.
            Dim spanDays As Double = If(last > first, (last - first).TotalDays, 0)
            With ObjMilestones
                For r = 1 To Listmax
                    If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                    Refreshstatusform("Code " & r & " - " & Sectiontitles(r), ObjMilestones)
                    ' The same date order is used both to measure the code and to deal its
                    ' finishes, so the two always agree.
                    Dim order As List(Of Integer) = FinishDateOrder(r, Numberofmilestones(r))
                    Dim dates As New List(Of Date)
                    Dim chars As New List(Of Integer)
                    For Each i As Integer In order
                        dates.Add(CDate(Finishdates(r, i)))
                        ' Appending an empty string makes a missing text count as 0 characters.
                        chars.Add(Len(SymbolText(r, i) & ""))
                    Next
                    lanes = MPCSummaryGraphs.ScatterRowsForLane(dates, chars, spanDays)
                    For lane = 1 To lanes
                        ' A code's rows are line+1 to line+lanes, and each is shaded in the code's
                        ' colour, but only row 1 shows the title.
                        CodedLaneHeader(ObjMilestones, line + lane, r, If(lane = 1, Sectiontitles(r), ""))
                    Next
                    ' Indexed by lane from 1 to lanes; slot 0 is left unused.
                    Dim levelCounts(lanes) As Integer
                    For k As Integer = 0 To order.Count - 1
                        Dim i As Integer = order(k)
                        ' Round-robin dealing: with 3 lanes, k = 0, 1, 2, 3 go to lanes 1, 2, 3,
                        ' 1, so neighbouring dates land on different rows.
                        lane = (k Mod lanes) + 1
                        ' Each lane keeps its own count, so the up-and-down stagger restarts
                        ' within each row.
                        levelCounts(lane) += 1
                        n = CodedPutFinish(ObjMilestones, line + lane, r, i, CodedFinishSymbol(r, i, 3, asOf), 0, 0)
                        .setsymbolproperty(line + lane, n, "VerticalLevel2", FinishDateLevel2(levelCounts(lane)))
                        If iShowBaseline = 1 AndAlso SmarterIsDate(Baselinefinishdates(r, i) & "") Then
                            n = CodedPutDate(ObjMilestones, line + lane, Baselinefinishdates(r, i), 8, 0, 0, "", GetSymbolTagString(Uniqueids(r, i), "baselinefinish", "none", "none", "none", "none"))
                            ' The baseline takes its finish's level so the pair stays side by
                            ' side.
                            .setsymbolproperty(line + lane, n, "VerticalLevel2", FinishDateLevel2(levelCounts(lane)))
                        End If
                    Next
                    For lane = 1 To lanes
                        .sortsymbols(line + lane)
                        .refreshtask(line + lane)
                    Next
                    ' Moves past every row this code used, so the next code starts below them.
                    line = line + lanes
                Next r
            End With
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTasksCodedFinishDates2")
        End Try
    End Sub

End Module
