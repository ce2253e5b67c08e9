Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

' The coded (swim lane) layouts that PutOutTasksCodedXML hands the scanned sections to: one
' section per code, with the section's tasks in Numberofmilestones, Startdates, Finishdates,
' Baselinestartdates, Baselinefinishdates, Percentcompletes, SymbolText, SymbolNote2, Uniqueids,
' CodedStatusRow and ColumnData, and the section's span in Rowstartdates, Rowfinishdates and
' Rowearliestfinishdates.
Partial Public Module MPCCodedSummaryXML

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
