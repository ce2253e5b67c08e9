Imports System.Collections.Generic

Partial Module MPCSummaryGraphs

    ''' <summary>
    ''' Writes the finish-dates-scattered lanes gathered by PutOutTasksFinishDatesScattered and
    ''' FinishDatesScatteredXml: each lane (a level 1 task) becomes a block of 1 to 4 shaded rows
    ''' (ScatterRowsForLane, colour SwimLaneAutoColor of the lane number), titled on its first row.
    ''' The lane's finish dates, in date order, are dealt round its rows and spread up and down each
    ''' row (FinishDateCycle) with their symbol, text, tag and note; a finish in the last fifth of
    ''' the span puts its text on the left, one in the first fifth or at the outermost level above.
    ''' The first and last dates are kept for ApplyScatterDateRange.
    ''' </summary>
    Public Sub WriteScatterLanes(ByVal ObjMilestones As Object, ByVal lanes As List(Of ScatterLane))
        Dim line As Integer = 0
        Dim laneNo As Integer = 0
        mScatterFirst = Nothing
        mScatterLast = Nothing
        If lanes Is Nothing Then Exit Sub
        FNname = "WriteScatterLanes"
        Dim first As Date = Date.MaxValue, last As Date = Date.MinValue
        For Each lane As ScatterLane In lanes
            For Each sd As ScatterDate In lane.Dates
                If sd.Finish < first Then first = sd.Finish
                If sd.Finish > last Then last = sd.Finish
            Next
        Next
        Dim spanDays As Double = 0
        Dim lateThreshold As Date = Date.MaxValue, earlyThreshold As Date = Date.MinValue
        If last >= first Then
            mScatterFirst = first
            mScatterLast = last
            If last > first Then
                spanDays = (last - first).TotalDays
                lateThreshold = first.AddDays(spanDays * 0.8)
                earlyThreshold = first.AddDays(spanDays * 0.2)
            End If
        End If
        With ObjMilestones
            For Each lane As ScatterLane In lanes
                laneNo = laneNo + 1
                Try
                    Refreshstatusform("Lane " & laneNo & " - " & lane.Title, ObjMilestones)
                    Dim sorted As List(Of ScatterDate) = lane.Dates.OrderBy(Function(d) d.Finish).ToList()
                    Dim dates As New List(Of Date)
                    Dim chars As New List(Of Integer)
                    For Each sd As ScatterDate In sorted
                        dates.Add(sd.Finish)
                        chars.Add(Len(sd.Text & ""))
                    Next
                    Dim rows As Integer = ScatterRowsForLane(dates, chars, spanDays)
                    Dim shade As Color = Color.FromArgb(SwimLaneAutoColor(laneNo))
                    For r As Integer = 1 To rows
                        Setthecurrentpagefortask(line + r, ObjMilestones)
                        .putcell(line + r, 1, If(r = 1, lane.Title, ""))
                        .setoutlinelevel(line + r, 1)
                        CodedRowShade(ObjMilestones, line + r, shade.R, shade.G, shade.B)
                    Next
                    Dim levelCounts(rows) As Integer
                    For k As Integer = 0 To sorted.Count - 1
                        Dim sd As ScatterDate = sorted(k)
                        Dim row As Integer = line + (k Mod rows) + 1
                        Dim n As Integer = SmartStringToInt(CStr(.getnumberofsymbolsinline(row)), 0) + 1
                        .AddSymbol(row, FormatTheDateString(ObjMilestones, sd.Finish), sd.Symbol, 1, 0, 1, 0, 1, 12, 0, sd.Text, "", "",
                                   GetSymbolTagString(sd.Uid, "finish", FinishSymbolTextLine1, "none", "none", FinishSymbolNoteField))
                        NTotalTasksImported += 1
                        levelCounts(k Mod rows) += 1
                        Dim level As Integer = FinishDateCycle((levelCounts(k Mod rows) - 1) Mod FinishDateCycle.Length)
                        .setsymbolproperty(row, n, "VerticalLevel2", level)
                        If sd.Finish >= lateThreshold Then
                            .setsymbolproperty(row, n, "SymbolTextPosition", 4)
                        ElseIf Math.Abs(level) = 5 OrElse sd.Finish <= earlyThreshold Then
                            .setsymbolproperty(row, n, "SymbolTextPosition", 7)
                        End If
                        .setsymbolproperty(row, n, "Percent1Override", sd.Percent)
                        If Len(sd.Note & "") > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, row, sd.Note)
                    Next
                    For r As Integer = 1 To rows
                        .sortsymbols(line + r)
                        .refreshtask(line + r)
                    Next
                    line = line + rows
                Catch ex As Exception
                    Logerrormessage("E1 lane " & laneNo, "WriteScatterLanes")
                End Try
            Next lane
        End With
    End Sub

End Module
