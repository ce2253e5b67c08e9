Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

Partial Public Module MPCCodedSummary

    ''' <summary>
    ''' Coded Finish Dates (codedfinishdates, codedstatusfinishdates): one row per code, titled and
    ''' shaded in the code's colour, with a finish milestone for each of the code's tasks in date
    ''' order, spread up and down the row (FinishDateCycle) so their text stays clear. The status
    ''' variant draws each symbol complete (1), late (5) or on time (3) against the status date;
    ''' with baselines on, the baseline finish (symbol 8) is drawn beside each finish.
    ''' </summary>
    Public Sub PutOutTasksCodedFinishDates(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim r As Integer, line As Integer, k As Integer, n As Integer
        Dim asOf As Date = CodedAsOfDate(ObjMilestones)
        FNname = "PutOutTasksCodedFinishDates"
        Try
            With ObjMilestones
                For r = 1 To Listmax
                    If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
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
            Logerrormessage("E1", "PutOutTasksCodedFinishDates")
        End Try
    End Sub

End Module
