Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop

' The coded (swim lane) layouts that PutOutTasksCodedXML hands the scanned sections to: one
' section per code, with the section's tasks in Numberofmilestones, Startdates, Finishdates,
' Baselinestartdates, Baselinefinishdates, Percentcompletes, SymbolText, SymbolNote2, Uniqueids,
' CodedStatusRow and ColumnData, and the section's span in Rowstartdates, Rowfinishdates and
' Rowearliestfinishdates.
Partial Public Module MPCCodedSummaryXML

    ''' <summary>
    ''' Coded Finish Dates (codedfinishdates, codedstatusfinishdates): one row per code, titled and
    ''' shaded in the code's colour, with a finish milestone for each of the code's tasks in date
    ''' order, spread up and down the row (FinishDateCycle) so their text stays clear. The status
    ''' variant draws each symbol complete (1), late (5) or on time (3) against the status date;
    ''' with baselines on, the baseline finish (symbol 8) is drawn beside each finish.
    ''' </summary>
    Public Sub PutOutTasksCodedFinishDatesXML(ByVal ObjMilestones As Object)
        Dim r As Integer, line As Integer, k As Integer, n As Integer
        Dim asOf As Date = CodedAsOfDate(ObjMilestones)
        FNname = "PutOutTasksCodedFinishDatesXML"
        Try
            With ObjMilestones
                For r = 1 To Listmax
                    If Checkforescapekey(Nothing, ObjMilestones) Then Exit Sub
                    Refreshstatusform("Code " & r & " - " & Sectiontitles(r), ObjMilestones)
                    line = line + 1
                    CodedLaneHeader(ObjMilestones, line, r, Sectiontitles(r))
                    k = 0
                    For Each i As Integer In FinishDateOrder(r, Numberofmilestones(r))
                        k = k + 1
                        n = CodedPutFinish(ObjMilestones, line, r, i, CodedFinishSymbol(r, i, 3, asOf), 0, 0)
                        .setsymbolproperty(line, n, "VerticalLevel2", FinishDateLevel2(k))
                        If iShowBaseline = 1 AndAlso SmarterIsDate(Baselinefinishdates(r, i) & "") Then
                            n = CodedPutDate(ObjMilestones, line, Baselinefinishdates(r, i), 8, 0, 0, "", GetSymbolTagString(Uniqueids(r, i), "baselinefinish", "none", "none", "none", "none"))
                            .setsymbolproperty(line, n, "VerticalLevel2", FinishDateLevel2(k))
                        End If
                    Next
                    .sortsymbols(line)
                    .refreshtask(line)
                Next r
            End With
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTasksCodedFinishDatesXML")
        End Try
    End Sub

    ''' <summary>
    ''' Coded Finish Dates 2 (codedfinishdates2): as Coded Finish Dates, but a crowded code gets
    ''' more rows (ScatterRowsForLane, up to 4) and its finishes, in date order, are dealt round
    ''' the rows; only the code's first row carries the title.
    ''' </summary>
    Public Sub PutOutTasksCodedFinishDates2XML(ByVal ObjMilestones As Object)
        Dim r As Integer, line As Integer, n As Integer, lane As Integer, lanes As Integer
        Dim asOf As Date = CodedAsOfDate(ObjMilestones)
        Dim first As Date = Date.MaxValue, last As Date = Date.MinValue
        FNname = "PutOutTasksCodedFinishDates2XML"
        Try
            For r = 1 To Listmax
                For Each i As Integer In FinishDateOrder(r, Numberofmilestones(r))
                    If CDate(Finishdates(r, i)) < first Then first = CDate(Finishdates(r, i))
                    If CDate(Finishdates(r, i)) > last Then last = CDate(Finishdates(r, i))
                Next
            Next r
            Dim spanDays As Double = If(last > first, (last - first).TotalDays, 0)
            With ObjMilestones
                For r = 1 To Listmax
                    If Checkforescapekey(Nothing, ObjMilestones) Then Exit Sub
                    Refreshstatusform("Code " & r & " - " & Sectiontitles(r), ObjMilestones)
                    Dim order As List(Of Integer) = FinishDateOrder(r, Numberofmilestones(r))
                    Dim dates As New List(Of Date)
                    Dim chars As New List(Of Integer)
                    For Each i As Integer In order
                        dates.Add(CDate(Finishdates(r, i)))
                        chars.Add(Len(SymbolText(r, i) & ""))
                    Next
                    lanes = MPCSummaryGraphs.ScatterRowsForLane(dates, chars, spanDays)
                    For lane = 1 To lanes
                        CodedLaneHeader(ObjMilestones, line + lane, r, If(lane = 1, Sectiontitles(r), ""))
                    Next
                    Dim levelCounts(lanes) As Integer
                    For k As Integer = 0 To order.Count - 1
                        Dim i As Integer = order(k)
                        lane = (k Mod lanes) + 1
                        levelCounts(lane) += 1
                        n = CodedPutFinish(ObjMilestones, line + lane, r, i, CodedFinishSymbol(r, i, 3, asOf), 0, 0)
                        .setsymbolproperty(line + lane, n, "VerticalLevel2", FinishDateLevel2(levelCounts(lane)))
                        If iShowBaseline = 1 AndAlso SmarterIsDate(Baselinefinishdates(r, i) & "") Then
                            n = CodedPutDate(ObjMilestones, line + lane, Baselinefinishdates(r, i), 8, 0, 0, "", GetSymbolTagString(Uniqueids(r, i), "baselinefinish", "none", "none", "none", "none"))
                            .setsymbolproperty(line + lane, n, "VerticalLevel2", FinishDateLevel2(levelCounts(lane)))
                        End If
                    Next
                    For lane = 1 To lanes
                        .sortsymbols(line + lane)
                        .refreshtask(line + lane)
                    Next
                    line = line + lanes
                Next r
            End With
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTasksCodedFinishDates2XML")
        End Try
    End Sub

    ''' <summary>
    ''' Coded Presentation Timeline (codedpresentationtimeline, birdsonthewire): one row per code
    ''' with a timeline bar (symbols 5 and 6 on connector row 3) spanning the code's tasks, and each
    ''' task's finish placed along it with its text, alternating symbols 1 and 2 above and below.
    ''' Birds on the wire spans the bar from the earliest to the latest finish and sits every
    ''' finish on it as symbol 2.
    ''' </summary>
    Public Sub PutOutTaskscodedpresentationtimelineXML(ByVal ObjMilestones As Object)
        Dim r As Integer, line As Integer, n As Integer, sym As Integer
        Dim isBirds As Boolean = (FixedUpText(ptemplatename) = "birdsonthewire")
        Dim asOf As Date = CodedAsOfDate(ObjMilestones)
        FNname = "PutOutTaskscodedpresentationtimelineXML"
        Try
            With ObjMilestones
                For r = 1 To Listmax
                    If Checkforescapekey(Nothing, ObjMilestones) Then Exit Sub
                    Refreshstatusform("Code " & r & " - " & Sectiontitles(r), ObjMilestones)
                    line = line + 1
                    CodedLaneHeader(ObjMilestones, line, r, Sectiontitles(r))
                    Dim barStart As String = If(isBirds, Rowearliestfinishdates(r), Rowstartdates(r))
                    Dim barFinish As String = Rowfinishdates(r)
                    If SmarterIsDate(barFinish & "") Then
                        If SmarterIsDate(barStart & "") AndAlso CDate(barStart) < CDate(barFinish) Then
                            n = SmartStringToInt(CStr(.getnumberofsymbolsinline(line)), 0)
                            CodedPutDate(ObjMilestones, line, barStart, 5, 3, n + 2, "", "")
                            CodedPutDate(ObjMilestones, line, barFinish, 6, 3, 0, "", "")
                        Else
                            CodedPutDate(ObjMilestones, line, barFinish, 5, 3, 0, "", "")
                        End If
                    End If
                    sym = 1
                    For Each i As Integer In FinishDateOrder(r, Numberofmilestones(r))
                        n = CodedPutFinish(ObjMilestones, line, r, i, CodedFinishSymbol(r, i, If(isBirds, 2, sym), asOf), 1, 0)
                        If isBirds Then .setsymbolproperty(line, n, "verticallevel", 0)
                        sym = 3 - sym
                    Next
                    .sortsymbols(line)
                    .refreshtask(line)
                Next r
            End With
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTaskscodedpresentationtimelineXML")
        End Try
    End Sub

    ''' <summary>
    ''' Coded Gantt Chart (codedganttchart, codedstatuscoloredbarchart): per code a title row
    ''' (outline level 1, with a summary bar 1-2 over the code's span when
    ''' iAddCodedGanttChartSummaryBar is 1), then one row per task (outline level 2) with its column
    ''' values and a start/finish bar: symbols 3-4 on connector row 2, or the status row's pair
    ''' for the status coloured chart; with baselines on, the baseline pair 5-6 on connector row 3.
    ''' </summary>
    Public Sub PutOutTasksCodedGanttChartXML(ByVal ObjMilestones As Object)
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
                    If iAddCodedGanttChartSummaryBar = 1 AndAlso SmarterIsDate(Rowstartdates(r) & "") AndAlso SmarterIsDate(Rowfinishdates(r) & "") Then
                        n = SmartStringToInt(CStr(.getnumberofsymbolsinline(line)), 0)
                        CodedPutDate(ObjMilestones, line, Rowstartdates(r), 1, 1, n + 2, "", "")
                        CodedPutDate(ObjMilestones, line, Rowfinishdates(r), 2, 0, 0, "", "")
                        .refreshtask(line)
                    End If
                    For i As Integer = 1 To Numberofmilestones(r)
                        If Not SmarterIsDate(Finishdates(r, i) & "") Then Continue For
                        line = line + 1
                        Setthecurrentpagefortask(line, ObjMilestones)
                        .setoutlinelevel(line, 2)
                        For c = 1 To 20
                            If ColumnTypes(c) IsNot Nothing AndAlso Len(ColumnData(r, i, c) & "") > 0 Then .putcell(line, c, ColumnData(r, i, c))
                        Next c
                        crow = 2
                        If isStatus AndAlso CodedStatusRow(r, i) > 0 Then crow = CodedStatusRow(r, i)
                        Dim s As String = If(SmarterIsDate(Startdates(r, i) & ""), Startdates(r, i), Finishdates(r, i))
                        CodedPutDate(ObjMilestones, line, s, MPCTasks.StartSymbolForColorRow(crow), crow, 2, "", GetSymbolTagString(Uniqueids(r, i), "start", "none", "none", "none", "none"))
                        n = CodedPutFinish(ObjMilestones, line, r, i, MPCTasks.StartSymbolForColorRow(crow) + 1, 0, 0)
                        If Not isStatus Then .setsymbolproperty(line, 1, "Percent1Override", Percentcompletes(r, i))
                        If iShowBaseline = 1 AndAlso Not isStatus AndAlso SmarterIsDate(Baselinestartdates(r, i) & "") AndAlso SmarterIsDate(Baselinefinishdates(r, i) & "") Then
                            CodedPutDate(ObjMilestones, line, Baselinestartdates(r, i), 5, 3, n + 2, "", GetSymbolTagString(Uniqueids(r, i), "baselinestart", "none", "none", "none", "none"))
                            CodedPutDate(ObjMilestones, line, Baselinefinishdates(r, i), 6, 0, 0, "", GetSymbolTagString(Uniqueids(r, i), "baselinefinish", "none", "none", "none", "none"))
                        End If
                        .refreshtask(line)
                    Next i
                Next r
            End With
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTasksCodedGanttChartXML")
        End Try
    End Sub

    ''' <summary>
    ''' Coded Gantt Bars (codedganttbars): one lane per code with a bar for each of its tasks, the
    ''' code's start/finish symbols (2r-1, 2r) and connector row r coloured in the code's colour.
    ''' With MinimizeCodedGanttRows set, bars that do not overlap share a row
    ''' (ComputeCodedGanttLanes); otherwise each bar has its own row. The title is on the first row.
    ''' </summary>
    Public Sub PutOutTasksCodedGanttChartColorBarsXML(ByVal ObjMilestones As Object)
        Dim r As Integer, line As Integer, n As Integer, lanes As Integer
        Dim minimize As Boolean = (Getregistrysettinginteger("MinimizeCodedGanttRows", "0") = 1)
        Dim first As Date = Date.MaxValue, last As Date = Date.MinValue
        FNname = "PutOutTasksCodedGanttChartColorBarsXML"
        Try
            For r = 1 To Listmax
                For i As Integer = 1 To Numberofmilestones(r)
                    If SmarterIsDate(Startdates(r, i) & "") AndAlso CDate(Startdates(r, i)) < first Then first = CDate(Startdates(r, i))
                    If SmarterIsDate(Finishdates(r, i) & "") AndAlso CDate(Finishdates(r, i)) > last Then last = CDate(Finishdates(r, i))
                Next
            Next r
            ' Bars sharing a row keep a gap of a twentieth of the span (40 days past 600, 80 past 1200).
            Dim gapDays As Double = 0
            If last > first Then
                gapDays = (last - first).TotalDays / 20.0
                If (last - first).TotalDays > 600 Then gapDays = 40
                If (last - first).TotalDays > 1200 Then gapDays = 80
            End If
            With ObjMilestones
                .setsymbolfilltostatus("on")
                .setconnectorfilltostatus("on")
                For r = 1 To Listmax
                    If Checkforescapekey(Nothing, ObjMilestones) Then Exit Sub
                    Refreshstatusform("Code " & r & " - " & Sectiontitles(r), ObjMilestones)
                    Dim ss1 As Integer = Math.Min((r - 1) * 2 + 1, 63)
                    Dim cl As Integer = Math.Min(r, 32)
                    Dim rgbcolor As Integer = RGB(Sectioncolors(r).R, Sectioncolors(r).G, Sectioncolors(r).B)
                    .settoolboxsymbolproperty(ss1, "FillColor", rgbcolor)
                    .settoolboxsymbolproperty(ss1 + 1, "FillColor", rgbcolor)
                    .SetToolboxHorizontalConnectorProperty(cl, "FillColor", rgbcolor)
                    Dim laneOf(Numberofmilestones(r)) As Integer
                    lanes = ComputeCodedGanttLanes(r, Numberofmilestones(r), minimize, gapDays, laneOf)
                    If lanes < 1 Then Continue For
                    .putcell(line + 1, 1, Sectiontitles(r))
                    .setoutlinelevel(line + 1, 1)
                    For i As Integer = 1 To Numberofmilestones(r)
                        Dim row As Integer = line + 1 + laneOf(i)
                        Dim s As String = If(SmarterIsDate(Startdates(r, i) & ""), Startdates(r, i), Finishdates(r, i))
                        Dim f As String = If(SmarterIsDate(Finishdates(r, i) & ""), Finishdates(r, i), Startdates(r, i))
                        If Not SmarterIsDate(s & "") Then Continue For
                        Setthecurrentpagefortask(row, ObjMilestones)
                        n = SmartStringToInt(CStr(.getnumberofsymbolsinline(row)), 0)
                        CodedPutDate(ObjMilestones, row, s, ss1, cl, n + 2, "", GetSymbolTagString(Uniqueids(r, i), "start", "none", "none", "none", "none"))
                        CodedPutDate(ObjMilestones, row, f, ss1 + 1, 0, 0, SymbolText(r, i), GetSymbolTagString(Uniqueids(r, i), "finish", "none", "none", "none", "none"))
                        If Len(SymbolNote2(r, i) & "") > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, row, SymbolNote2(r, i))
                    Next i
                    For n = line + 1 To line + lanes
                        .sortsymbols(n)
                        .refreshtask(n)
                    Next n
                    line = line + lanes
                Next r
            End With
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTasksCodedGanttChartColorBarsXML")
        End Try
    End Sub

    ''' <summary>
    ''' Coded Symbols with Slips (codedsymbolswithslips): one row per code with each task's finish
    ''' (symbol 3) and, when the baseline finish differs, its baseline finish (symbol 5), joined by
    ''' a connector on row 3 whose length is the slip; the earlier of the two is drawn first.
    ''' </summary>
    Public Sub PutOutTaskscodedwithslipsXML(ByVal ObjMilestones As Object)
        Dim r As Integer, line As Integer, n As Integer
        Dim asOf As Date = CodedAsOfDate(ObjMilestones)
        FNname = "PutOutTaskscodedwithslipsXML"
        Try
            With ObjMilestones
                For r = 1 To Listmax
                    If Checkforescapekey(Nothing, ObjMilestones) Then Exit Sub
                    Refreshstatusform("Code " & r & " - " & Sectiontitles(r), ObjMilestones)
                    line = line + 1
                    CodedLaneHeader(ObjMilestones, line, r, Sectiontitles(r))
                    For Each i As Integer In FinishDateOrder(r, Numberofmilestones(r))
                        Dim bf As String = Baselinefinishdates(r, i) & ""
                        Dim tagBF As String = GetSymbolTagString(Uniqueids(r, i), "baselinefinish", "none", "none", "none", "none")
                        If SmarterIsDate(bf) AndAlso CDate(bf) <> CDate(Finishdates(r, i)) Then
                            n = SmartStringToInt(CStr(.getnumberofsymbolsinline(line)), 0)
                            If CDate(bf) < CDate(Finishdates(r, i)) Then
                                CodedPutDate(ObjMilestones, line, bf, 5, 3, n + 2, "", tagBF)
                                CodedPutFinish(ObjMilestones, line, r, i, CodedFinishSymbol(r, i, 3, asOf), 0, 0)
                            Else
                                CodedPutFinish(ObjMilestones, line, r, i, CodedFinishSymbol(r, i, 3, asOf), 3, n + 2)
                                CodedPutDate(ObjMilestones, line, bf, 5, 0, 0, "", tagBF)
                            End If
                        Else
                            CodedPutFinish(ObjMilestones, line, r, i, CodedFinishSymbol(r, i, 3, asOf), 0, 0)
                        End If
                    Next
                    .sortsymbols(line)
                    .refreshtask(line)
                Next r
            End With
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTaskscodedwithslipsXML")
        End Try
    End Sub

    ' Twin of MPCCodedSummary.ComputeCodedGanttLanes over this module's section dates: assigns
    ' each of the nCount tasks of section nrow a lane (0-based) and returns the lane count.
    Private Function ComputeCodedGanttLanes(ByVal nrow As Integer, ByVal nCount As Integer,
                                            ByVal minimize As Boolean, ByVal gapDays As Double,
                                            ByVal laneOf() As Integer) As Integer
        If nCount < 1 Then Return 0
        If Not minimize Then
            For i = 1 To nCount
                laneOf(i) = i - 1 ' strict monotonic: legacy behavior - one Gantt line per column
            Next
            Return nCount
        End If

        Dim nst(nCount) As Date
        Dim nfin(nCount) As Date
        For i = 1 To nCount
            Dim S As Date, F As Date
            If IsDate(Startdates(nrow, i)) Then S = CDate(Startdates(nrow, i)) Else If IsDate(Finishdates(nrow, i)) Then S = CDate(Finishdates(nrow, i))
            If IsDate(Finishdates(nrow, i)) Then F = CDate(Finishdates(nrow, i)) Else F = S
            If F < S Then F = S
            nst(i) = S
            nfin(i) = F
        Next
        Dim ord(nCount) As Integer
        For i = 1 To nCount
            ord(i) = i
        Next
        For i = 1 To nCount - 1
            Dim best As Integer = i
            For j = i + 1 To nCount
                If nst(ord(j)) < nst(ord(best)) Then best = j
            Next
            If best <> i Then
                Dim t As Integer = ord(i)
                ord(i) = ord(best)
                ord(best) = t
            End If
        Next
        Dim laneWall As New List(Of Date) ' end date of what was last placed in each lane

        For i = 1 To nCount
            Dim col As Integer = ord(i)
            Dim pickedlane As Integer = -1
            For w = 0 To laneWall.Count - 1
                If nst(col) > laneWall(w).AddDays(gapDays) Then
                    pickedlane = w
                    laneWall(w) = nfin(col)
                    Exit For
                End If
            Next
            If pickedlane < 0 Then
                laneWall.Add(nfin(col))
                pickedlane = laneWall.Count - 1

            End If
            laneOf(col) = pickedlane

        Next
        Return laneWall.Count
    End Function

    ' Row line gets the code's title in column 1, the code's colour as shade (black, the unset
    ' colour, shades white) and outline level 1.
    Private Sub CodedLaneHeader(ByVal ObjMilestones As Object, ByVal line As Integer, ByVal r As Integer, ByVal title As String)
        Try
            Setthecurrentpagefortask(line, ObjMilestones)
            ObjMilestones.putcell(line, 1, title)
            ObjMilestones.setoutlinelevel(line, 1)
            Dim c As Color = Sectioncolors(r)
            If c.R = 0 AndAlso c.G = 0 AndAlso c.B = 0 Then c = Color.White
            CodedRowShade(ObjMilestones, line, c.R, c.G, c.B)
        Catch ex As Exception
            Logerrormessage("E1 row " & line, "CodedLaneHeader")
        End Try
    End Sub

    ' Adds one dated symbol to row line and returns its index on the row (the count read before
    ' the add, plus one). Times are kept unless IgnoreTimes is set.
    Private Function CodedPutDate(ByVal ObjMilestones As Object, ByVal line As Integer, ByVal datestring As String, ByVal symbol As Integer,
                                  ByVal connectorrow As Integer, ByVal barto As Integer, ByVal text As String, ByVal tagstring As String) As Integer
        Dim d As Date = CDate(datestring)
        CodedPutDate = SmartStringToInt(CStr(ObjMilestones.getnumberofsymbolsinline(line)), 0) + 1
        ObjMilestones.AddSymbol(line, FormatTheDateString(ObjMilestones, d), symbol, connectorrow, barto, 1, 0, 1,
                                If(IgnoreTimes = 0, Hour(d), 12), If(IgnoreTimes = 0, Minute(d), 0), text, "", "", tagstring)
    End Function

    ' Adds the finish milestone of task i of section r, with its text, tag and note.
    Private Function CodedPutFinish(ByVal ObjMilestones As Object, ByVal line As Integer, ByVal r As Integer, ByVal i As Integer,
                                    ByVal symbol As Integer, ByVal connectorrow As Integer, ByVal barto As Integer) As Integer
        CodedPutFinish = CodedPutDate(ObjMilestones, line, Finishdates(r, i), symbol, connectorrow, barto, SymbolText(r, i) & "",
                                      GetSymbolTagString(Uniqueids(r, i), "finish", FinishSymbolTextLine1, "none", "none", FinishSymbolNoteField))
        If Len(SymbolNote2(r, i) & "") > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, line, SymbolNote2(r, i))
    End Function

    ' The finish symbol of task i of section r: its icon or status symbol from the scan, else,
    ' on the status coded template, complete (1), late (5) or on time (3) against asOf, else
    ' defaultsymbol.
    Private Function CodedFinishSymbol(ByVal r As Integer, ByVal i As Integer, ByVal defaultsymbol As Integer, ByVal asOf As Date) As Integer
        If CodedP6StatusSym(r, i) > 0 Then Return CodedP6StatusSym(r, i)
        If mCodedStatusSymbols Then Return MPCSummaryGraphs.StatusFinishSymbol(Percentcompletes(r, i), CDate(Finishdates(r, i)), asOf)
        Return defaultsymbol
    End Function

    ' The status date the status coded symbols are judged against.
    Private Function CodedAsOfDate(ByVal ObjMilestones As Object) As Date
        Try : Return CDate(CStr(ObjMilestones.GetCurrentDate)) : Catch : End Try
        Return Today
    End Function

End Module
