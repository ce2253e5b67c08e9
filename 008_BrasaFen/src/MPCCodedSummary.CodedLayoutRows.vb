Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

' The coded (swim lane) layouts that PutOutTasksCoded hands the scanned sections to: one
' section per code, with the section's tasks in Numberofmilestones, Startdates, Finishdates,
' Baselinestartdates, Baselinefinishdates, Percentcompletes, SymbolText, SymbolNote2, Uniqueids,
' CodedStatusRow and ColumnData, and the section's span in Rowstartdates, Rowfinishdates and
' Rowearliestfinishdates.
Partial Public Module MPCCodedSummary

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
        If FinishIconSym(r, i) > 0 Then Return FinishIconSym(r, i)
        If mCodedStatusSymbols Then Return MPCSummaryGraphs.StatusFinishSymbol(Percentcompletes(r, i), CDate(Finishdates(r, i)), asOf)
        Return defaultsymbol
    End Function

    ' The status date the status coded symbols are judged against.
    Private Function CodedAsOfDate(ByVal ObjMilestones As Object) As Date
        If MDateChk(projectstatusdate, ObjMilestones) Then Return CDate(projectstatusdate)
        Return Today
    End Function

End Module
