Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

Partial Public Module MPCCodedSummary

    ''' <summary>
    ''' Coded Gantt Bars (codedganttbars): one lane per code with a bar for each of its tasks, the
    ''' code's start/finish symbols (2r-1, 2r) and connector row r coloured in the code's colour.
    ''' With MinimizeCodedGanttRows set, bars that do not overlap share a row
    ''' (ComputeCodedGanttLanes); otherwise each bar has its own row. The title is on the first row.
    ''' </summary>
    Public Sub PutOutTasksCodedGanttChartColorBars(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim r As Integer, line As Integer, n As Integer, lanes As Integer
        ' Row packing is on only when the registry value is exactly 1.
        Dim minimize As Boolean = (Getregistrysettinginteger("MinimizeCodedGanttRows", "0") = 1)
        ' If no task has a date, the sentinels stay at the extremes, `last > first` fails and the
        ' gap stays 0.
        Dim first As Date = Date.MaxValue, last As Date = Date.MinValue
        FNname = "PutOutTasksCodedGanttChartColorBars"
        Try
            For r = 1 To Listmax
                For i As Integer = 1 To Numberofmilestones(r)
                    ' The span covers every code, so all lanes use one common gap.
                    If SmarterIsDate(Startdates(r, i) & "") AndAlso CDate(Startdates(r, i)) < first Then first = CDate(Startdates(r, i))
                    If SmarterIsDate(Finishdates(r, i) & "") AndAlso CDate(Finishdates(r, i)) > last Then last = CDate(Finishdates(r, i))
                Next
            Next r
            ' Bars sharing a row keep a gap of a twentieth of the span (40 days past 600, 80 past 1200).
            Dim gapDays As Double = 0
            If last > first Then
                ' A 300-day span gives 15 days; 600 gives 30, but 601 jumps to 40.
                gapDays = (last - first).TotalDays / 20.0
                If (last - first).TotalDays > 600 Then gapDays = 40
                If (last - first).TotalDays > 1200 Then gapDays = 80
            End If
            With ObjMilestones
                .setsymbolfilltostatus("on")
                .setconnectorfilltostatus("on")
                For r = 1 To Listmax
                    If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                    Refreshstatusform("Code " & r & " - " & Sectiontitles(r), ObjMilestones)
                    ' Code r uses symbols 2r-1 and 2r, capped at 63 and 64. From code 32 on, every
                    ' code shares symbols 63/64 and connector row 32, and each later code sets
                    ' their colour again.
                    Dim ss1 As Integer = Math.Min((r - 1) * 2 + 1, 63)
                    Dim cl As Integer = Math.Min(r, 32)
                    Dim rgbcolor As Integer = RGB(Sectioncolors(r).R, Sectioncolors(r).G, Sectioncolors(r).B)
                    .settoolboxsymbolproperty(ss1, "FillColor", rgbcolor)
                    .settoolboxsymbolproperty(ss1 + 1, "FillColor", rgbcolor)
                    .SetToolboxHorizontalConnectorProperty(cl, "FillColor", rgbcolor)
                    ' The array's upper bound equals the task count, so the one-based indexes
                    ' 1..count fit.
                    Dim laneOf(Numberofmilestones(r)) As Integer
                    lanes = ComputeCodedGanttLanes(r, Numberofmilestones(r), minimize, gapDays, laneOf)
                    ' A code with no tasks gets no title row and takes no rows.
                    If lanes < 1 Then Continue For
                    .putcell(line + 1, 1, Sectiontitles(r))
                    .setoutlinelevel(line + 1, 1)
                    For i As Integer = 1 To Numberofmilestones(r)
                        ' Lane 0 shares the title's row, and lane k sits k rows below it.
                        Dim row As Integer = line + 1 + laneOf(i)
                        Dim s As String = If(SmarterIsDate(Startdates(r, i) & ""), Startdates(r, i), Finishdates(r, i))
                        Dim f As String = If(SmarterIsDate(Finishdates(r, i) & ""), Finishdates(r, i), Startdates(r, i))
                        ' A task with neither date is skipped here but still holds its lane, so
                        ' that row can end up without a bar.
                        If Not SmarterIsDate(s & "") Then Continue For
                        Setthecurrentpagefortask(row, ObjMilestones)
                        ' Several bars can share a row, so the symbol count is read again for each
                        ' bar.
                        n = SmartStringToInt(CStr(.getnumberofsymbolsinline(row)), 0)
                        CodedPutDate(ObjMilestones, row, s, ss1, cl, n + 2, "", GetSymbolTagString(Uniqueids(r, i), "start", "none", "none", "none", "none"))
                        CodedPutDate(ObjMilestones, row, f, ss1 + 1, 0, 0, SymbolText(r, i), GetSymbolTagString(Uniqueids(r, i), "finish", "none", "none", "none", "none"))
                        If Len(SymbolNote2(r, i) & "") > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, row, SymbolNote2(r, i))
                    Next i
                    ' This loop reuses `n`. Each lane row is sorted and refreshed only after all
                    ' of the code's bars are placed.
                    For n = line + 1 To line + lanes
                        .sortsymbols(n)
                        .refreshtask(n)
                    Next n
                    ' The next code starts below this code's last lane.
                    line = line + lanes
                Next r
            End With
        Catch ex As Exception
            ' An exception abandons all remaining codes.
            Logerrormessage("E1", "PutOutTasksCodedGanttChartColorBars")
        End Try
    End Sub

End Module
